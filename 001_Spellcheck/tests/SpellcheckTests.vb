' Runs against the stand-ins in stubs/ (install.sh), under an X display with MONO_IOMAP=all.
Public Class SpellcheckTests

    <Fact>
    Public Sub WaitFlagMakesCoreBusy()
        Dim sca As New Core
        ' IntPtr.Zero stands in for the window; only the wait flag decides: True leaves the core
        ' busy, False leaves it idle.
        sca.SCA_SpellCheck(IntPtr.Zero, True)
        Assert.True(sca.SCA_IsBusy())
        sca.SCA_SpellCheck(IntPtr.Zero, False)
        Assert.False(sca.SCA_IsBusy())
    End Sub

    <Fact>
    Public Sub InitilizeFindsTheFolder()
        Dim api As New SpellCheckApi
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim before As String = Directory.GetCurrentDirectory()
        ' A fresh, empty working directory makes the first call find no install folder; after the
        ' folder is created, a new core initializes, and Finally restores the directory even if an
        ' assert fails.
        Directory.SetCurrentDirectory(folder)
        Try
            Assert.False(api.sCA_Initilize(api.CreateScaapi()))
            Directory.CreateDirectory("C:\Program Files (x86)\Spell Check Anywhere")
            Assert.True(api.sCA_Initilize(api.CreateScaapi()))
        Finally
            Directory.SetCurrentDirectory(before)
        End Try
    End Sub

    <Fact>
    Public Sub MessageCompleteSetsTheFlag()
        Dim api As New SpellCheckApi
        api.sCA_MessageComplete(api.CreateScaapi(), True)
        ' True stores "1" and False stores "0" under section CmplMsg, key on, of
        ' SpellCheckAnywhereV4.
        Assert.Equal("1", GetSetting("SpellCheckAnywhereV4", "CmplMsg", "on"))
        api.sCA_MessageComplete(api.CreateScaapi(), False)
        Assert.Equal("0", GetSetting("SpellCheckAnywhereV4", "CmplMsg", "on"))
    End Sub

    <Fact>
    Public Sub SpellCheckIsBusyUntilAnswered()
        Dim api As New SpellCheckApi
        Dim sca As Core = api.CreateScaapi()
        Dim form As New Form
        Dim checkedBox As New TextBox
        Dim otherBox As New TextBox With {.Top = 30}
        form.Controls.Add(checkedBox)
        form.Controls.Add(otherBox)
        form.Show()
        ' DoEvents lets the shown form finish showing before its boxes are raised.
        Application.DoEvents()
        api.sCA_SetToTop(checkedBox.Handle)
        api.sCA_SpellCheck(sca, checkedBox.Handle.ToInt64(), True)
        Assert.True(api.sCA_IsBusy(sca))
        ' Busy follows the topmost window: raising the other box makes the pending check report
        ' idle, and raising the checked box again reports busy.
        api.sCA_SetToTop(otherBox.Handle)
        Assert.False(api.sCA_IsBusy(sca))
        api.sCA_SetToTop(checkedBox.Handle)
        Assert.True(api.sCA_IsBusy(sca))
        Directory.CreateDirectory("C:\Program Files (x86)\Spell Check Anywhere")
        Assert.True(api.sCA_Initilize(sca))
        api.sCA_StartProcess(sca)
        Try
            Dim waited As Stopwatch = Stopwatch.StartNew()
            ' Polls every 100 ms for at most 30 seconds, so an unanswered request fails the assert
            ' below instead of hanging; Finally shuts the process down and closes the form either
            ' way.
            Do While api.sCA_IsBusy(sca) AndAlso waited.Elapsed.TotalSeconds < 30
                Threading.Thread.Sleep(100)
            Loop
            Assert.False(api.sCA_IsBusy(sca))
        Finally
            api.sCA_ShutDownProcess(sca)
            form.Close()
        End Try
    End Sub

End Class
