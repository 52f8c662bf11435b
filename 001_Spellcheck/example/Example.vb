' A form whose text box Spell Check Anywhere checks when the button is pressed.
Module Example
    Sub Main()
        Dim api As New SpellCheckApi
        Dim sca As Core = api.CreateScaapi()
        If Not api.sCA_Initilize(sca) Then
            MessageBox.Show("Spell Check Anywhere is not installed.")
            Return
        End If
        api.sCA_StartProcess(sca)
        api.sCA_MessageComplete(sca, True)

        Dim form As New Form With {.Text = "Example"}
        Dim box As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill}
        Dim check As New Button With {.Text = "Spell check", .Dock = DockStyle.Bottom}
        AddHandler check.Click,
            Sub()
                ' Raising the box before the check matters: the tests show sCA_IsBusy stays True
                ' only while the checked window is on top.
                api.sCA_SetToTop(box.Handle)
                api.sCA_SpellCheck(sca, box.Handle.ToInt64(), True)
                api.FreezeMouse()
                ' Polls every 100 ms on the UI thread, so the form cannot respond until the check
                ' finishes; the mouse stays frozen for that time and is thawed afterwards.
                Do While api.sCA_IsBusy(sca)
                    Threading.Thread.Sleep(100)
                Loop
                api.ThawMouse()
                check.Text = "Spell check done"
            End Sub
        AddHandler form.FormClosed,
            Sub()
                ' When the form closes, the process is shut down before the core is released.
                api.sCA_ShutDownProcess(sca)
                api.sCA_Release(sca)
            End Sub
        form.Controls.Add(box)
        form.Controls.Add(check)
        Application.Run(form)
    End Sub
End Module
