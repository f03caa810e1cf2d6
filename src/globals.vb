' Starts the program. A /kill argument closes and kills other running copies of this program, then
' exits. Otherwise, Main sets up exception handling, screen scales and the API object, connects
' context events to handlers in local, and runs the core context with frmMain.
Imports gdtitle
Imports uiexp
Imports xcore

Module globals

    Public scaleX As Double
    Public scaleY As Double
    Public startup_args() As String

#Region "Process Registry"
    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As IntPtr, ByVal dwMilliseconds As Long) As Long
    Private Declare Function FindWindow Lib "user32.dll" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As IntPtr
    Private Declare Function PostMessage Lib "user32.dll" Alias "PostMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Function GetWindowThreadProcessId Lib "user32.dll" (ByVal hwnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    Private Const WM_CLOSE As Integer = &H10
#End Region

    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Sub Main(ByVal Args() As String)

        ' When the FirstRun setting reads as empty, startup first pauses five seconds.
        If (core.myAppSettings.getValue("FirstRun", "") = "") Then
            Threading.Thread.Sleep(5000)
        End If

        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        startup_args = Args

        For Each myArg As String In Args
            ' The match is exact and case-sensitive, and End stops the loop, so no argument after
            ' /kill is checked.
            If (myArg = "/kill") Then
                ' Finds a top-level window whose title equals this assembly's name.
                Dim handle As IntPtr = FindWindow(Nothing, Reflection.Assembly.GetExecutingAssembly().GetName().Name)
                ' A window handle cannot be waited on; the process that owns the window can.
                Dim ownerId As Integer
                GetWindowThreadProcessId(handle, ownerId)
                Dim owner As Process = If(ownerId = 0, Nothing, Process.GetProcessById(ownerId))
                Call PostMessage(handle, WM_CLOSE, 0, 0)
                ' Gives the owning process up to nine seconds to close after WM_CLOSE, before any
                ' remaining processes with the same name are killed.
                If owner IsNot Nothing Then WaitForSingleObject(owner.Handle, 9000)

                For Each MyProcess As Process In System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)
                    If MyProcess.Id <> Diagnostics.Process.GetCurrentProcess.Id Then
                        Try
                            ' Failures, such as a process that has already exited, are ignored so
                            ' the other processes still get killed.
                            MyProcess.Kill()

                        Catch ex As Exception

                        End Try

                    End If
                Next

                End
            End If
        Next

        UnhandledExceptionManager.AddHandler()
        core.getScales(scaleX, scaleY)
        core.myAPI = New local.ExtendedAppAPI
        ' These events are connected before setupApp and Application.Run, so any that are raised
        ' from then on reach these handlers.
        AddHandler core.AppContext.OnStartMainApp, AddressOf startMainApp

        AddHandler core.AppContext.OnAppRegistered, AddressOf local.programRegister
        AddHandler core.AppContext.OnInputOldKey, AddressOf local.oldKey
        AddHandler core.AppContext.OnAppRegisteredEXP, AddressOf local.programRegister_EXPIRED

        ' If setupApp returns False, the program ends before the message loop starts.
        If Not core.setupApp(Args, New frmMain) Then End

        Try
            ' A NullReferenceException that escapes the message loop is swallowed, so Main returns
            ' normally.
            Application.Run(core.AppContext)
        Catch ex As NullReferenceException

        End Try

    End Sub

    Public Sub startMainApp()

        ' local_startMainApp can take over startup by returning True; otherwise a new frmMain
        ' replaces the current form.
        If local.local_startMainApp() Then Exit Sub
        core.AppContext.SwitchTo(New frmMain)

    End Sub


End Module
