Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Public Class Core
    Private SAPath As String = ""

    Private SAPathBasic As String = ""
    Private SAPathBasic32 As String = ""

#Region "SCA"

    Function SCA_Initilize() As Boolean
        SAPathBasic = "C:\Program Files (x86)\Spell Check Anywhere"
        SAPathBasic32 = "C:\Program Files\Spell Check Anywhere"
        If System.IO.Directory.Exists(SAPathBasic) Then
            SAPath = SAPathBasic
            SAPath += "\sa.exe"
        ElseIf System.IO.Directory.Exists(SAPathBasic32) Then
            SAPath = SAPathBasic32
            SAPath += "\sa.exe"
        End If
        Return SAPath <> ""
    End Function

    Sub SCA_Release()
        SAPath = ""
    End Sub

    Sub SCA_StartProcess()
        Process.Start(SAPath, "NOMENU")
    End Sub


    Sub SCA_ShutDownProcess()
        Process.Start(SAPath, "ShutDownAll")
    End Sub


    Function SCA_IsBusy() As Boolean
        Return GetSetting("SpellCheckAnywhere", "DoneChecking", "Flag", "1") = "2"
    End Function

    Sub SCA_MessageComplete(showmsg As Boolean)
        SaveSetting("SpellCheckAnywhereV4", "CmplMsg", "on", IIf(showmsg, 1, 0))
    End Sub

    ''' <summary>
    ''' Initiates a spellcheck request
    ''' </summary>
    ''' <param name="WindowHandle">Handle of the window containing the text to be spellchecked</param>
    ''' <param name="WaitFlag">When set to 0, the method returns immediately.  Otherwise, the method waits until the spellcheck request is completed by SCA (even though you will only be able to see the SCA spellcheck window in the taskbar)</param>
    Sub SCA_SpellCheck(WindowHandle As IntPtr, Optional WaitFlag As Boolean = False)
        SaveSetting("SpellCheckAnywhere", "SpellCheckTrig", "Flag", "12")
        SaveSetting("SpellCheckAnywhere", "DoneChecking", "Flag", "0")
        If WaitFlag Then SaveSetting("SpellCheckAnywhere", "DoneChecking", "Flag", "2")
    End Sub

#End Region

End Class


Public Class SpellCheckApi

    Private Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function ShowWindowAsync Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    Private Declare Function IsIconic Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Private Declare Function BlockInput Lib "user32.dll" (ByVal block As Boolean) As Boolean

    Private Const SW_RESTORE As Integer = 9

    Private invProcessid As UInt32
    Public Shared CurrentWindow As Int64 = -1
    Private _spellCheckerLaunched As Boolean


    Public Sub FreezeMouse()
        BlockInput(True)
    End Sub


    Public Sub ThawMouse()
        BlockInput(False)
    End Sub

    Public Function CreateScaapi() As Core
        Return New Core
    End Function

    'SCAPI Interface

    Public Function sCA_Initilize(sacapi As Core) As Boolean
        Return sacapi.SCA_Initilize()
    End Function

    Public Function sCA_IsBusy(sacapi As Core) As Boolean
        If Not _spellCheckerLaunched Then
            Dim pid As UInt32
            GetWindowThreadProcessId(GetForegroundWindow, pid)

            If invProcessid = pid Then
                If GetFocus.ToInt64() <> CurrentWindow Then Return False
            Else
                If Process.GetProcessById(CInt(pid)).ProcessName = "sa" Then
                    _spellCheckerLaunched = True
                Else
                    Return False
                End If
            End If
        End If
        Return sacapi.SCA_IsBusy
    End Function

    Public Sub sCA_MessageComplete(sacapi As Core, showMessage As Boolean)
        sacapi.SCA_MessageComplete(showMessage)
    End Sub

    Public Sub sCA_Release(sacapi As Core)
        sacapi.SCA_Release()
    End Sub

    Public Sub sCA_ShutDownProcess(sacapi As Core)
        sacapi.SCA_ShutDownProcess()
    End Sub

    Public Sub sCA_SpellCheck(sacapi As Core, hwnd As Int64, waitFlag As Boolean)
        _spellCheckerLaunched = False
        CurrentWindow = hwnd
        GetWindowThreadProcessId(GetForegroundWindow, invProcessid)
        sacapi.SCA_SpellCheck(New IntPtr(hwnd), waitFlag)
    End Sub

    Public Sub sCA_StartProcess(sacapi As Core)
        sacapi.SCA_StartProcess()
    End Sub

    Public Sub sCA_SetToTop(ByVal intPtr As IntPtr)
        If IsIconic(intPtr) Then ShowWindowAsync(intPtr, SW_RESTORE)
        SetForegroundWindow(intPtr)
    End Sub

    Private Declare Auto Function GetWindowText Lib "user32.dll" Alias "GetWindowText" (ByVal hWnd As IntPtr, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer) As Integer
    Private Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpdwProcessId As UInt32) As UInt32
    Private Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr

    Private Declare Function GetFocus Lib "user32.dll" () As IntPtr
End Class
