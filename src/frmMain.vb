' Main window of a tray application that keeps a list of private phrases and passes them to a
' FilterEngine as match strings. It also manages the engine's allow/deny address rules, shows the
' engine's allowed and blocked interception counts, and edits settings. Phrases are stored
' encrypted in data.dat next to the executable. Address rules are stored in iplist.txt under the
' user's local application data folder, and other options go through xcore.core.myAppSettings. On
' load, phrases are read before the saved "State" is applied, because starting the engine copies
' whatever the list box holds at that moment. Each later phrase edit rewrites the file and, when
' State is 1, stops and restarts the engine. Restoring the window from the tray is gated by
' appState and by CheckPassword.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Imports System.Net.Dns
Imports System.Security.Permissions
Imports System.Security.Cryptography
''' <summary>
''' A hidden form that lives behind the tray icon when one exists, and is a normal taskbar window
''' otherwise.
''' </summary>
Public Class frmMain
    ' State Enumerations
    Private Enum ApplicationState
        ''' <summary>
        ''' Holds STARTING_UP until Load begins, so tray double-clicks that arrive before the form
        ''' is ready are ignored.
        ''' </summary>
        STARTING_UP = -1
        ''' <summary>
        ''' Set during Load and while CheckPassword's dialog is open; iconDblClick refuses to act in
        ''' this state, so a second password prompt cannot stack.
        ''' </summary>
        DOING_SOMETHING = 0
        DOING_NOTHING = 1
    End Enum

#Region "Firewall Fortify Code"

    ' Application State Variables
    Private appState As ApplicationState = ApplicationState.STARTING_UP

    ' Filter Engine Object
    Private Engine As New FilterEngine

    ' Number of available Adapters
    Private adapterCounter As Int32 = 0


    ' Selected Adapter Index
    Private adapterIndex As Int32

    ' Filtering State
    Dim boolFiltering As Boolean = False

#End Region

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Double buffering together with user painting avoids flicker when Resize swaps in a new
        ' background image for each size.
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' The form starts hidden; Load decides whether to show it.
        Me.Visible = False
    End Sub


    ' Method For Starting Engine
    Public Sub StartFilter()
        ' Set by StartEngine to say whether a failure is fatal to the application.
        Dim bTerminate As Boolean
        ' With an empty list the engine is not started at all, and boolFiltering keeps its
        ' previous value.
        If lbPhrases.Items.Count > 0 Then
            Dim mStrings(lbPhrases.Items.Count - 1) As String

            ' Get Strings To Match
            For i As Int32 = 0 To lbPhrases.Items.Count - 1
                ' The list box already holds upper-cased text (see AddListItem), so the engine
                ' receives phrases in upper case.
                mStrings(i) = lbPhrases.Items(i)
            Next

            ' Set Strings To Engine
            Engine.SetMatchStrings(mStrings)

            Dim err As String = ""

            ' Start Engine
            If Engine.StartEngine(bTerminate, err) = True Then
                boolFiltering = True
            Else
                ' err is filled in by StartEngine when it returns False.
                MsgBox(err)
                If bTerminate = True Then
                    ' A fatal start failure disposes the form and ends the message loop; any
                    ' exception from ExitThread at this point is ignored.
                    Me.Dispose()
                    Try
                        Application.ExitThread()
                    Catch
                    End Try
                End If
            End If
        End If
    End Sub

    ' Method For Stopping Engine
    Public Sub StopFilter()
        ' Stop Engine
        Engine.StopEngine()

        ' set state
        boolFiltering = False
    End Sub

    ''' <summary>
    ''' GetDeviceCaps, GetDC and ReleaseDC are declared here but are not called anywhere in this
    ''' class.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Public Shared Function GetDeviceCaps(ByVal hDC As IntPtr, _
                 ByVal nIndex As Int32) As Int32
    End Function

    <DllImport("user32", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function GetDC(ByVal hwnd As Int32) As IntPtr
    End Function
    <DllImport("user32", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ReleaseDC(ByVal hwnd As Int32, ByVal hdc As IntPtr) As Int64
    End Function


    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        ' A private window message used to bring this instance forward: it restores a hidden or
        ' minimized window, and every other message goes to the base handler.
        If m.Msg = xcore.core.MessageId Then
            If Me.Visible = False Or Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
                Me.Visible = True
            End If
            ' Switching TopMost on and then straight off raises the window above others without
            ' leaving it pinned on top.
            Me.TopMost = True
            Me.TopMost = False
        Else
            MyBase.DefWndProc(m)
        End If
    End Sub
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bFirstRun As Boolean = False
        ' An empty FirstRun value marks the first launch; it is written as "1" straight away, so
        ' only one launch counts as first.
        If (xcore.core.myAppSettings.getValue("FirstRun", "") = "") Then
            ' Assume First Time User
            bFirstRun = True
            xcore.core.myAppSettings.setValue("FirstRun", "1")
        End If
        ' Must run before showing; AdjustMainFormDPI only scales once and only while the window is
        ' Normal.
        Me.AdjustMainFormDPI()
        If (xcore.core.hasIcon) Then
            mnuOpen.Text = "Open " + System.Windows.Forms.Application.ProductName + "..."
            mnuAbout.Text = "About " + System.Windows.Forms.Application.ProductName + "..."
            ' The tray icon's context menu and double-click handler are attached only when a tray
            ' icon exists; without one the form behaves as an ordinary taskbar window.
            xcore.core.AppContext.appIcon.ContextMenu = Me.mnuTray
            AddHandler xcore.core.AppContext.DoubleClick, AddressOf iconDblClick
        Else
            Me.WindowState = FormWindowState.Normal
            Me.ShowInTaskbar = True
        End If
        Me.myTitleBar.Text = System.Windows.Forms.Application.ProductName

        ' Say that we are starting now
        appState = ApplicationState.DOING_SOMETHING

        Me.TopMost = True : Me.TopMost = False


        ' bMakeVisible asks tmrUpdateStat_Tick to re-open the window later through iconDblClick,
        ' so the password check is applied even to this first showing.
        If (bFirstRun Or Not xcore.core.hasIcon) Then
            bMakeVisible = True
            Me.Show()
        End If

        ' Read Data From File
        ReadPhrasesFromFile()

        ' Load IP List
        Me.LoadIPList()

        ' Update State Information
        UpdateStateInfo()

        ' Loading App Settings
        Me.LoadApplicationSettings()

        ' Checked after ReadPhrasesFromFile, so the hint appears only on a first run with no
        ' stored phrases.
        If (bFirstRun) And lbPhrases.Items.Count = 0 Then
            MsgBox("Your Private Words and Phrases list is empty.  Please enter in sensitive data you wish Firewall Fortify to protect for you.", MsgBoxStyle.Information, "Using Firewall Fortify")
        End If

        ' Finishing Work
        appState = ApplicationState.DOING_NOTHING
    End Sub

    Private Sub CloseBoxClicked() Handles myTitleBar.OnCloseBoxClicked
        If xcore.core.hasIcon Then
            Me.Visible = False
        Else
            ' Without a tray icon, closing means quitting, so the address rules are saved first;
            ' with one, the window is only hidden.
            Me.SaveIPList()
            Application.Exit()
        End If
    End Sub
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Regenerates the background bitmap at the new size on every resize.
        Me.BackgroundImage = xcore.core.frmBackground(Me.Width, Me.Height)
    End Sub

    Private Sub frmMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
    End Sub

    Private Sub lbPhrases_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbPhrases.KeyDown
        ' Delete removes every selected phrase, the same as the Remove button.
        If e.KeyData = Keys.Delete Then
            RemoveListItem()
        End If
    End Sub

    Private Sub txtPhrase_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhrase.GotFocus
        ' Clearing the list selection fires SelectedIndexChanged, which disables the Remove button
        ' while the user is typing a new phrase.
        Me.lbPhrases.SelectedIndex = -1
    End Sub

    Private Sub txtPhrase_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPhrase.KeyDown
        If e.KeyData = Keys.Enter Then
            ' The Enter key obeys the same rule as the Add button: text must be longer than two
            ' characters (see txtPhrase_TextChanged).
            If cmdAddPhrase.Enabled Then
                AddListItem()
            End If
        End If
    End Sub

    ' Display Key Request Frame
    Private Sub lnkKey_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkKey.LinkClicked
        ' Create Form To Display

        Dim myNewForm = New xcore.key
        ' The key form is shown modeless, and this form stays hidden afterwards until restored
        ' from the tray or the activation message.
        Me.Hide()
        myNewForm.Show()
    End Sub

    ' Event For Clicking The Icon
    Private Sub iconDblClick(ByVal sender As Object, ByVal e As EventArgs)

        ' Ignored while starting up, while busy (for example, a password dialog is already open),
        ' or when the window is already visible and Normal. Otherwise, a set password must be
        ' entered before the window is restored.
        If appState = ApplicationState.STARTING_UP Or (Me.Visible And Me.WindowState = FormWindowState.Normal) Or appState = ApplicationState.DOING_SOMETHING Then
            Exit Sub
        Else
            If Me.CheckPassword() = False Then Exit Sub
        End If

        Me.WindowState = FormWindowState.Normal
        Me.AdjustMainFormDPI()
        Me.Visible = True
        Me.TopMost = True : Me.TopMost = False
    End Sub

    ' Event For Clicking The Open Menu Item
    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpen.Click
        ' Restore The Window
        If Me.CheckPassword = False Then Exit Sub
        ' Unlike a double-click, the menu item prompts for the password even when the window is
        ' already showing.
        Me.WindowState = FormWindowState.Normal
        Me.AdjustMainFormDPI()
        Me.Visible = True
        Me.TopMost = True : Me.TopMost = False
    End Sub

    ' Show About Dialog
    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim f As New frmAbout
        f.ShowDialog()
    End Sub

    ' Opens Browser To Purchase Applicaiton
    Private Sub mnuBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBuy.Click
        Dim url As String = "http://www.vendor.example/order.shtml"
        Try
            ' A failure to launch the browser is silently ignored.
            Process.Start(url)
        Catch
        End Try
    End Sub

    ' Displays Unlock Window
    Private Sub mnuUnlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnlock.Click
        Dim bVisible As Boolean
        Dim myForm = New xcore.key
        ' Remembers visibility so the form is shown again after the modal key dialog only if it
        ' was showing before.
        If Me.Visible Then bVisible = True
        Me.Hide()
        myForm.ShowDialog()
        If bVisible Then Me.Show()
    End Sub

    ' Event For Closing the Application
    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' The engine is stopped before the form is torn down. If saving the address rules or
        ' leaving the message loop throws, End terminates the process immediately.
        Me.StopFilter()
        Me.Dispose()
        Try
            Me.SaveIPList()
            Application.ExitThread()
        Catch
            End
        End Try
    End Sub


    ' Write Data To File

    Private Sub WritePhrasesToFile()

        ' Each phrase is encrypted and followed by "|". For example, phrases A and B give
        ' "enc(A)|enc(B)|", with a trailing separator that ReadPhrasesFromFile depends on.
        Dim buf As String = "", myStr As String = ""
        ' Encrypt
        For Each buf In lbPhrases.Items
            myStr = myStr & UsefullFunctions.Encrypt(buf) & "|"
        Next

        If myStr <> "" Then
            Dim fStream As New FileStream(Application.StartupPath + "\data.dat", FileMode.Create, FileAccess.Write)
            Dim sWriter As New StreamWriter(fStream)
            sWriter.Write(myStr)
            sWriter.Close()
            sWriter.Dispose()
            fStream.Dispose()
        Else
            ' With an empty list, FileMode.Create truncates data.dat to zero bytes, so no stale
            ' phrases reload on the next start.
            Dim Stream As New FileStream(Application.StartupPath + "\data.dat", FileMode.Create, FileAccess.Write)
            Stream.Dispose()
        End If
    End Sub

    Private Sub ReadPhrasesFromFile()
        Dim rStr As String = ""
        Try
            Dim fStream As New FileStream(Application.StartupPath + "\data.dat", FileMode.Open, FileAccess.Read)
            Dim sReader As New StreamReader(fStream)
            sReader.BaseStream.Seek(0, SeekOrigin.Begin)
            rStr = sReader.ReadToEnd()
            sReader.Close()
            sReader.Dispose()
            fStream.Dispose()

            ' An empty file adds nothing. Splitting "enc(A)|enc(B)|" gives three parts, the last
            ' one empty, so the loop stops at Length - 2 and decrypts only the first two.
            If rStr <> "" Then
                'Get Data.
                Dim data() As String = rStr.Split("|"c)
                Dim i As Integer

                For i = 0 To data.Length - 2
                    lbPhrases.Items.Add(UsefullFunctions.Decrypt(data(i)))
                Next
            End If

        Catch
        End Try
    End Sub

    Private Sub AddListItem()
        If txtPhrase.Text IsNot "" Then

            ' Phrases are stored upper-cased, so a duplicate check on the upper-cased text catches
            ' case-only variants such as "secret" against "SECRET".
            If Not lbPhrases.Items.Contains(txtPhrase.Text.ToUpper) Then
                ' Phrases of five characters or fewer need a Yes confirmation; with the
                ' three-character minimum for enabling Add, that covers lengths 3 to 5.
                If txtPhrase.Text.Length <= 5 Then
                    Dim returnvalue As DialogResult = MessageBox.Show( _
                    "Adding short words or phrases is not " & "recommended becuase you will be asked very often to " & _
                    "confirm packets." & ControlChars.CrLf & ControlChars.CrLf & _
                    "Are you sure you wish to add '" & txtPhrase.Text & "' " & "phrase to the Private Phrases List?", _
                    "Add Phrase", MessageBoxButtons.YesNo)

                    If returnvalue <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
                End If

                lbPhrases.Items.Add(txtPhrase.Text.ToUpper)
                txtPhrase.Text = ""
                txtPhrase.Focus()

                ' Restart Engine
                If xcore.core.myAppSettings.getValue("State", 1) = 1 Then
                    ' The restart hands the engine the updated list; it happens only when
                    ' protection is on (State = 1).
                    StopFilter()
                    StartFilter()
                End If

                ' Update List Phrases
                WritePhrasesToFile()
            Else
                MessageBox.Show("Phrase Already Added.", Application.ProductName, MessageBoxButtons.OK)
                txtPhrase.Text = ""
            End If
        End If

        ' Enable Clear
        cmdClearAll.Enabled = True
    End Sub

    Private Sub RemoveListItem()
        Try
            ' Get Each Selected Item And Delete
            While Me.lbPhrases.SelectedItems.Count > 0
                lbPhrases.Items.Remove(lbPhrases.SelectedItem)
            End While


            ' If There Are Items In The List Then Focus On List
            ' Else Focus On List Item Box
            If lbPhrases.Items.Count > 0 Then
                lbPhrases.Focus()
                ' With phrases left and protection on, the engine restarts with the shorter list.
                ' With none left, it is simply stopped, since StartFilter would not start on an
                ' empty list.
                If xcore.core.myAppSettings.getValue("State", 1) = 1 Then
                    StopFilter()
                    StartFilter()
                End If
            Else
                txtPhrase.Focus()
                StopFilter()
            End If

            ' Update Phrases
            WritePhrasesToFile()

        Catch ex As Exception
            MessageBox.Show("Error Removing Phrase.", Application.ProductName, MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub lbPhrases_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbPhrases.SelectedIndexChanged
        If Me.lbPhrases.SelectedIndex >= 0 Then
            cmdRemove.Enabled = True
        Else
            cmdRemove.Enabled = False
        End If
    End Sub

    Private Sub txtPhrase_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhrase.TextChanged
        ' Add is enabled only for text of three or more characters.
        If txtPhrase.Text.Length > 2 Then
            cmdAddPhrase.Enabled = True
        Else
            cmdAddPhrase.Enabled = False
        End If

    End Sub

    Private Sub LoadApplicationSettings()
        ' Setting Load Start Up
        chkStartup.Checked = xcore.core.myAppSettings.isInStartup()

        ' Checking if Application should be enabled
        chkFilter.Checked = xcore.core.myAppSettings.getValue("State", 1)
        ' The stored settings value is assigned directly to the check box.
        chkShowNotifications.Checked = xcore.core.myAppSettings.getValue("ShowNotifications", 1)

        ' Load Password
        txtPassword.Text = UsefullFunctions.Decrypt(xcore.core.myAppSettings.getValue("PKey", ""))

        ' Load Blocking Mode
        ' Default Mode Is Auto
        If xcore.core.myAppSettings.getValue("BlockMode", "Auto") = "Auto" Then
            rbAutoBlock.Checked = True
        ElseIf xcore.core.myAppSettings.getValue("BlockMode", "Auto") = "Prompt" Then
            rbPrompt.Checked = True
        End If

    End Sub

    Private Sub LoadIPList()
        Dim sFileList As String = My.Computer.FileSystem.CombinePath(GetAppDir(), "iplist.txt")

        Dim sFile As StreamReader
        Try
            ' If the file cannot be opened, the exception skips ClearAddrFilter, and the engine's
            ' current rules are kept.
            sFile = New StreamReader(sFileList)

            Engine.ClearAddrFilter()
            Dim line As String
            While True
                line = sFile.ReadLine()
                If line Is Nothing Then
                    Exit While
                End If

                If line.Length = 0 Then
                    Continue While
                End If

                ' Each line has the form "allow: address" or "deny: address". The line must split
                ' into exactly two parts on ':', so a line holding a further colon is skipped, as
                ' is any unknown keyword.
                Dim data() As String = line.Split(":"c)
                ' If Entry Acceptable Then Continue Processing
                If data.GetLength(0) = 2 Then
                    ' Get First String And Convert It To Lowercase
                    Select Case data(0).ToLower()

                        ' 'ALLOW' Command
                    Case "allow"
                        Engine.AddAddrFilter(data(1).Trim(), True)

                        ' 'DENY' Command
                    Case "deny"
                        Engine.AddAddrFilter(data(1).Trim(), False)
                    End Select
                End If
            End While

            sFile.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveIPList()
        Try
            Dim strAppDir As String = Me.GetAppDir()
            Dim strFileList As String = My.Computer.FileSystem.CombinePath(strAppDir, "iplist.txt")
            ' Creates the per-user folder if needed; the file is overwritten with the engine's
            ' current map.
            IO.Directory.CreateDirectory(strAppDir)
            Dim sw As New StreamWriter(strFileList)

            Dim filtermap As Dictionary(Of String, Boolean) = Me.Engine.GetFilterMap()
            For Each entry As KeyValuePair(Of String, Boolean) In filtermap
                If entry.Value = True Then
                    ' Written in the same "keyword: address" form that LoadIPList parses; the
                    ' space after the colon is removed there by Trim.
                    sw.WriteLine("allow: " & entry.Key)
                Else
                    sw.WriteLine("deny: " & entry.Key)
                End If
            Next


            sw.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Function GetAppDir() As String
        ' iplist.txt lives in a per-user folder, while data.dat sits in the executable's folder.
        Dim strAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Return My.Computer.FileSystem.CombinePath(strAppData, "FirewallFortify")
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Save Visual Information
        xcore.core.myAppSettings.setValue("State", Int(chkFilter.Checked))
        xcore.core.myAppSettings.setValue("ShowNotifications", Int(chkShowNotifications.Checked))

        ' Save Startup Information
        xcore.core.myAppSettings.setStartup((chkStartup.CheckState <> CheckState.Unchecked))

        ' Save Password Information
        If txtPassword.Text <> "" Then
            xcore.core.myAppSettings.setValue("PKey", UsefullFunctions.Encrypt(txtPassword.Text))
        Else
            xcore.core.myAppSettings.setValue("PKey", "")
        End If

        ' Save Group
        If rbPrompt.Checked Then
            xcore.core.myAppSettings.setValue("BlockMode", "Prompt")
        Else
            xcore.core.myAppSettings.setValue("BlockMode", "Auto")
        End If

        MessageBox.Show("Settings Saved Successfully...   ", "Save", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Dim adj As Boolean = True
    Private Sub AdjustMainFormDPI()
        ' One-shot: adj is cleared on the first call made while the window is Normal, and later
        ' calls do nothing.
        If adj And (Me.WindowState = FormWindowState.Normal) Then
            adj = False
            xcore.core.adjustforDPI(Me)
        End If
    End Sub


    Private Sub cmdAddPhrase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPhrase.Click
        Me.AddListItem()
    End Sub

    Private Sub btnSave_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.SaveAllSettings()
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        Me.RemoveListItem()
    End Sub

    Private Sub cmdClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearAll.Click
        ' Remove All Items From List
        Try
            ' Stops the engine because it cannot run with no phrases, and writes an empty data.dat
            ' so the clear survives a restart.
            lbPhrases.Items.Clear()
            txtPhrase.Focus()

            'Stop All Monitoring
            StopFilter()

            ' Update List
            WritePhrasesToFile()

            cmdClearAll.Enabled = False
            cmdRemove.Enabled = False
        Catch ex As Exception
            MessageBox.Show("Error Removing Phrase.", Application.ProductName, MessageBoxButtons.OK)
        End Try
    End Sub

    Private Sub chkFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilter.CheckedChanged
        ' Persists the check box and immediately starts or stops the engine through
        ' UpdateStateInfo. This handler also fires when LoadApplicationSettings sets the box
        ' during Load.
        xcore.core.myAppSettings.setValue("State", Int(chkFilter.Checked))
        Me.UpdateStateInfo()
    End Sub

    Private Sub UpdateStateInfo()
        ' State 1 means protection on: the picture, tray text and tray icon are switched to the
        ' monitoring look, and the engine is started.
        If xcore.core.myAppSettings.getValue("State", 1) = 1 Then
            Me.picmain.Image = My.Resources._48x48
            xcore.core.AppContext.appIcon.Text = "Firewall Fortify Protection ON"
            xcore.core.AppContext.setIcon("monitoring", 0)
            Me.StartFilter()
        Else
            Me.picmain.Image = My.Resources._48x48_un
            xcore.core.AppContext.appIcon.Text = "Firewall Fortify Protection OFF"
            xcore.core.AppContext.setIcon("default", 0)
            Me.StopFilter()

        End If
    End Sub

    Private Sub chkStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartup.CheckedChanged
        ' Save Startup Information
        xcore.core.myAppSettings.setStartup((chkStartup.CheckState <> CheckState.Unchecked))
    End Sub

    Private Sub rbPrompt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPrompt.CheckedChanged
        ' Save Group
        If rbPrompt.Checked Then
            xcore.core.myAppSettings.setValue("BlockMode", "Prompt")
        Else
            xcore.core.myAppSettings.setValue("BlockMode", "Auto")
        End If

    End Sub

    Private Sub rbAutoBlock_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAutoBlock.CheckedChanged
        ' Save Group
        If rbPrompt.Checked Then
            xcore.core.myAppSettings.setValue("BlockMode", "Prompt")
        Else
            xcore.core.myAppSettings.setValue("BlockMode", "Auto")
        End If
    End Sub

    ''' <summary>
    ''' Saves only the password: an encrypted value, or an empty PKey to remove the prompt.
    ''' </summary>
    Private Sub SaveAllSettings()
        ' Save Password Information
        If txtPassword.Text <> "" Then
            xcore.core.myAppSettings.setValue("PKey", UsefullFunctions.Encrypt(txtPassword.Text))
        Else
            xcore.core.myAppSettings.setValue("PKey", "")
        End If


        MessageBox.Show("Password Set Successfully.", "Password Set", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub chkShowNotifications_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowNotifications.CheckedChanged
        xcore.core.myAppSettings.setValue("ShowNotifications", Int(chkShowNotifications.Checked))
    End Sub

    Private Function CheckPassword() As Boolean
        ' Without a stored PKey, access is always granted. With one, appState is held at
        ' DOING_SOMETHING while the modal dialog is open, so tray double-clicks are ignored during
        ' the prompt.
        If xcore.core.myAppSettings.getValue("PKey", "") <> "" Then
            ' Prompt For Password
            Dim myForm As New frmPassword
            appState = ApplicationState.DOING_SOMETHING
            myForm.ShowDialog(Me)
            myForm.Dispose()
            appState = ApplicationState.DOING_NOTHING
            Return myForm.ValidPass
        End If

        Return True
    End Function

    Private Sub frmMain_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        UpdateStatistic()
    End Sub


    Private Sub tmrUpdateStat_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdateStat.Tick
        Me.UpdateStatistic()
        If bMakeVisible Then
            bMakeVisible = False
            ' Hidden first, so that a window that is already showing (no tray icon) is restored
            ' through iconDblClick's password check too.
            Me.Visible = False
            ' Runs on the timer's first tick after a Load that asked for visibility, so the window
            ' appears only once the message loop is running.
            iconDblClick(Nothing, Nothing)
        End If

    End Sub

    Private Sub UpdateStatistic()
        ' Counters are read only while visible. For example, 3 allowed and 2 blocked show as a
        ' total of 5 detections.
        If Me.Visible = True Then
            Dim allowed As Long = Me.Engine.AllowedInterceptions
            Dim blocked As Long = Me.Engine.BlockedInterceptions
            lblStatistic.Text = "Detection Counter: " & CStr(allowed) + _
            "  allowed,  " + CStr(blocked) + "  blocked, " + _
            CStr(allowed + blocked) + "  total detections."

        End If
    End Sub

    ''' <summary>
    ''' Removes one kind of rule: the map is read, the filter cleared, and only entries whose flag
    ''' differs from bAllow are added back. For example, with {a: allow, b: deny}, ClearIPs(True)
    ''' keeps only b as deny. UpdateConfig then applies the result.
    ''' </summary>
    Private Sub ClearIPs(ByVal bAllow As Boolean)
        Dim filtermap As Dictionary(Of String, Boolean) = Me.Engine.GetFilterMap()
        Me.Engine.ClearAddrFilter()
        For Each entry As KeyValuePair(Of String, Boolean) In filtermap
            If bAllow <> entry.Value Then
                If entry.Value = True Then
                    Me.Engine.AddAddrFilter(entry.Key, True)
                Else
                    Me.Engine.AddAddrFilter(entry.Key, False)
                End If
            End If
        Next
        Me.Engine.UpdateConfig()
    End Sub

    Private Sub btnClearAllowedIPs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAllowedIPs.Click
        ClearIPs(True)
    End Sub
    Private Sub btnClearBlockedIPs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearBlockedIPs.Click

        ClearIPs(False)
    End Sub

    ''' <summary>
    ''' Set during Load and consumed once by tmrUpdateStat_Tick.
    ''' </summary>
    Private bMakeVisible As Boolean = False

    ''' <summary>
    ''' Handles the same title-bar event as CloseBoxClicked, so both run on a close click.
    ''' </summary>
    Private Sub myTitleBar_OnCloseBoxClicked() Handles myTitleBar.OnCloseBoxClicked
        Me.Visible = False
    End Sub
End Class
