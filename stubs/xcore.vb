' Stand-in for the maker's xcore library (application shell, settings store, trial and licence
' key dialog), which can't be had. Only the members that the program calls; the trial check stays
' in force and the key dialog, standing for the licence server, refuses every key.
Imports Microsoft.Win32

Namespace xcore

    Public Module core

        ' The id of the message that brings the running copy's window to the front.
        Public ReadOnly MessageId As Integer = &H8001
        Public myAppSettings As New AppSettings
        Public AppContext As New AppApplicationContext
        Public myAPI As AppAPI
        Public hasIcon As Boolean = False

        Private Const TrialDays As Integer = 30
        Private instanceWatcher As IO.FileSystemWatcher

        ' The per-user folder of the program's own files (instance file).
        Private Function dataDir() As String
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), Application.ProductName)
        End Function

        ''' <summary>
        ''' One copy at a time, then the trial check. False ends the program before its message loop.
        ''' </summary>
        Public Function setupApp(ByVal args() As String, ByVal form As Form) As Boolean
            If Not claimInstance() Then Return False

            Dim firstUse As Date
            If myAppSettings.getValue("FirstUse", "") = "" Then myAppSettings.setValue("FirstUse", Date.Today.ToString("yyyy-MM-dd"))
            Dim used As Double = -1
            If Date.TryParseExact(myAppSettings.getValue("FirstUse", ""), "yyyy-MM-dd", Nothing, Globalization.DateTimeStyles.None, firstUse) Then
                used = (Date.Today - firstUse).TotalDays
            End If
            If used < 0 Or used >= TrialDays Then
                MsgBox("The trial period of " & Application.ProductName & " has ended. Please enter a license key to continue.", MsgBoxStyle.Exclamation, "Trial Ended")
                Dim keyForm As New key
                keyForm.ShowDialog()
                Return False
            End If

            AppContext.appIcon.Visible = True
            hasIcon = True
            AppContext.startMainApp()
            ' A main form that closed itself while loading (the driver is missing) ends the program;
            ' its icon leaves the tray first, while the display is still open.
            If AppContext.MainForm.IsDisposed Then AppContext.appIcon.Visible = False
            Return Not AppContext.MainForm.IsDisposed
        End Function

        ' The running copy keeps its process id in the instance file and watches it; a second copy
        ' appends a line to it and ends, and the running copy hands MessageId to its main form.
        Private Function claimInstance() As Boolean
            Dim dir As String = dataDir()
            Dim file As String = IO.Path.Combine(dir, "instance")
            Dim self As Process = Process.GetCurrentProcess()
            IO.Directory.CreateDirectory(dir)
            Try
                Dim other As Process = Process.GetProcessById(CInt(IO.File.ReadAllLines(file)(0)))
                If other.Id <> self.Id And other.ProcessName = self.ProcessName Then
                    IO.File.AppendAllText(file, "restore" & vbLf)
                    Return False
                End If
            Catch
                ' No instance file, or its process is gone.
            End Try
            IO.File.WriteAllText(file, self.Id & vbLf)
            instanceWatcher = New IO.FileSystemWatcher(dir, "instance")
            AddHandler instanceWatcher.Changed, AddressOf restoreRequested
            instanceWatcher.EnableRaisingEvents = True
            Return True
        End Function

        Private Sub restoreRequested(ByVal sender As Object, ByVal e As IO.FileSystemEventArgs)
            Dim f As Form = AppContext.MainForm
            If f Is Nothing OrElse Not f.IsHandleCreated Then Exit Sub
            f.BeginInvoke(New MethodInvoker(Sub()
                                                Dim m As Message = Message.Create(f.Handle, MessageId, IntPtr.Zero, IntPtr.Zero)
                                                GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {m})
                                            End Sub))
        End Sub

        Public Sub getScales(ByRef x As Double, ByRef y As Double)
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                x = g.DpiX / 96
                y = g.DpiY / 96
            End Using
        End Sub

        ''' <summary>
        ''' Scales the form by the screen's DPI over 96; x and y of 0 take the screen's.
        ''' </summary>
        Public Sub adjustForDPI(ByVal form As Form, Optional ByVal x As Double = 0, Optional ByVal y As Double = 0)
            If x = 0 Or y = 0 Then getScales(x, y)
            If x <> 1 Or y <> 1 Then form.Scale(New SizeF(CSng(x), CSng(y)))
        End Sub

        Public Function frmBackground(ByVal width As Integer, ByVal height As Integer) As Image
            Dim bmp As New Bitmap(Math.Max(1, width), Math.Max(1, height))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.FromArgb(236, 241, 250))
            End Using
            Return bmp
        End Function

    End Module

    ''' <summary>
    ''' Per-user settings, kept under HKCU\Software\(product name), and the autostart entry.
    ''' </summary>
    Public Class AppSettings

        Private Function openKey() As RegistryKey
            Return Registry.CurrentUser.CreateSubKey("Software\" & Application.ProductName)
        End Function

        Public Function getValue(ByVal name As String, ByVal defaultValue As Object) As Object
            Using key As RegistryKey = openKey()
                Return key.GetValue(name, defaultValue)
            End Using
        End Function

        Public Sub setValue(ByVal name As String, ByVal value As Object)
            Using key As RegistryKey = openKey()
                key.SetValue(name, value)
                key.Flush()
            End Using
        End Sub

        ' The user's XDG autostart entry stands for the Windows Run key on this host; it starts the
        ' program through its launcher, with the driver stand-in's packet feed that this copy has.
        Private Function startupFile() As String
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart", Application.ProductName & ".desktop")
        End Function

        Public Function isInStartup() As Boolean
            Return IO.File.Exists(startupFile())
        End Function

        Public Sub setStartup(ByVal enable As Boolean)
            Dim file As String = startupFile()
            If enable Then
                Dim feed As String = Environment.GetEnvironmentVariable("FILTERENGINE_FEED")
                If feed <> "" Then feed = " ""FILTERENGINE_FEED=" & IO.Path.GetFullPath(feed) & """"
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
                IO.File.WriteAllText(file, "[Desktop Entry]" & vbLf & "Type=Application" & vbLf & "Name=" & Application.ProductName & vbLf & _
                                     "Exec=env MONO_IOMAP=all" & feed & " """ & IO.Path.ChangeExtension(Application.ExecutablePath, Nothing) & """" & vbLf)
            ElseIf IO.File.Exists(file) Then
                IO.File.Delete(file)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' The application context that Main runs: the tray icon, the registration events and the
    ''' main form.
    ''' </summary>
    Public Class AppApplicationContext
        Inherits ApplicationContext

        Public appIcon As New NotifyIcon
        Public Event OnStartMainApp()
        Public Event OnAppRegistered()
        Public Event OnInputOldKey(ByVal key As String)
        Public Event OnAppRegisteredEXP()
        Public Event DoubleClick As EventHandler

        Public Sub New()
            AddHandler appIcon.DoubleClick, Sub(sender, e) RaiseEvent DoubleClick(sender, e)
            ' The icon leaves the tray when the message loop ends, while the display is still open.
            AddHandler Application.ThreadExit, Sub(sender, e) appIcon.Visible = False
        End Sub

        Friend Sub startMainApp()
            RaiseEvent OnStartMainApp()
        End Sub

        ''' <summary>
        ''' The form becomes the main form and is shown, so its Load runs; a form that starts
        ''' minimized and out of the taskbar, and that its Load leaves out of it, then stays hidden
        ''' in the tray.
        ''' </summary>
        Public Sub SwitchTo(ByVal form As Form, Optional ByVal closeOld As Boolean = False)
            Dim oldForm As Form = MainForm
            MainForm = form
            ' Queued before Show, so it runs once the message loop has made the main form visible;
            ' a Load that puts the form in the taskbar keeps it showing.
            If form.WindowState = FormWindowState.Minimized And Not form.ShowInTaskbar Then
                Dim handle As IntPtr = form.Handle
                form.BeginInvoke(New MethodInvoker(Sub()
                                                       If Not form.ShowInTaskbar Then form.Hide()
                                                   End Sub))
            End If
            Try
                form.Show()
            Catch ex As ObjectDisposedException
                ' The form disposed itself in its Load.
            End Try
            If closeOld And oldForm IsNot Nothing Then oldForm.Close()
        End Sub

        Public Sub setIcon(ByVal name As String, ByVal index As Integer)
            Dim resources As New Resources.ResourceManager("FirewallFortify.Resources", MainForm.GetType().Assembly)
            appIcon.Icon = CType(resources.GetObject("tray_" & name), Icon)
        End Sub

    End Class

    Public Class AppAPI
        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' The licence key dialog. It stands for the licence server and refuses every key.
    ''' </summary>
    Public Class key
        Inherits Form

        Friend txtKey As New TextBox
        Friend WithEvents cmdOk As New Button
        Friend WithEvents cmdCancel As New Button

        Public Sub New()
            Dim lblKey As New Label
            lblKey.Text = "Enter your license key:"
            lblKey.SetBounds(12, 12, 300, 18)
            txtKey.SetBounds(12, 34, 300, 20)
            cmdOk.Text = "&OK"
            cmdOk.SetBounds(156, 64, 75, 24)
            cmdCancel.Text = "&Cancel"
            cmdCancel.SetBounds(237, 64, 75, 24)
            Controls.AddRange(New Control() {lblKey, txtKey, cmdOk, cmdCancel})
            Text = Application.ProductName & " - License Key"
            ClientSize = New Size(324, 100)
            FormBorderStyle = FormBorderStyle.FixedDialog
            MaximizeBox = False
            MinimizeBox = False
            StartPosition = FormStartPosition.CenterScreen
            AcceptButton = cmdOk
            CancelButton = cmdCancel
        End Sub

        Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
            MsgBox("The license key '" & txtKey.Text & "' was not accepted.", MsgBoxStyle.Exclamation, "Key Not Accepted")
            txtKey.SelectAll()
        End Sub

        Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
            Close()
        End Sub

    End Class

End Namespace
