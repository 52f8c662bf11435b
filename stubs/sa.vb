' Stand-in for Spell Check Anywhere's program sa.exe, which can't be had here: shows no window and
' checks no text. NOMENU: keeps running and answers each spell check that Core asks for.
' ShutDownAll: makes the running ones end.
Module Sa
    Sub Main(args As String())
        If args.Length > 0 AndAlso args(0) = "ShutDownAll" Then
            SaveSetting("SpellCheckAnywhere", "ShutDown", "Flag", "1")
            Return
        End If
        SaveSetting("SpellCheckAnywhere", "ShutDown", "Flag", "0")
        Do While GetSetting("SpellCheckAnywhere", "ShutDown", "Flag", "0") = "0"
            If GetSetting("SpellCheckAnywhere", "SpellCheckTrig", "Flag", "") = "12" Then
                SaveSetting("SpellCheckAnywhere", "SpellCheckTrig", "Flag", "0")
                SaveSetting("SpellCheckAnywhere", "DoneChecking", "Flag", "1")
                If GetSetting("SpellCheckAnywhereV4", "CmplMsg", "on", "0") = "1" Then Console.WriteLine("Spell check complete")
            End If
            Threading.Thread.Sleep(100)
        Loop
    End Sub
End Module
