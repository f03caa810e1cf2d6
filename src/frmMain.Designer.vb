Partial Class frmMain
    Inherits System.Windows.Forms.Form

    ' Disposal Code
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    ' Visual Components
    Friend WithEvents mnuTray As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents tmrUpdateStat As System.Windows.Forms.Timer
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBuy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUnlock As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSepDemo As System.Windows.Forms.MenuItem
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Public WithEvents tmrRenew As System.Windows.Forms.Timer
    Friend WithEvents grpPhrases As System.Windows.Forms.GroupBox
    Friend WithEvents myTitleBar As gdtitle.gdTitleBar
    Friend WithEvents lbPhrases As System.Windows.Forms.ListBox
    Friend WithEvents txtPhrase As System.Windows.Forms.TextBox
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmdClearAll As fsButton.fsButton
    Friend WithEvents cmdRemove As fsButton.fsButton
    Friend WithEvents cmdAddPhrase As fsButton.fsButton
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lnkKey As System.Windows.Forms.LinkLabel
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents chkStartup As System.Windows.Forms.CheckBox
    Friend WithEvents chkFilter As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbPrompt As System.Windows.Forms.RadioButton
    Friend WithEvents picmain As System.Windows.Forms.PictureBox
    Friend WithEvents lblBlockedContent As System.Windows.Forms.Label
    Friend WithEvents rbAutoBlock As System.Windows.Forms.RadioButton
    Friend WithEvents btnSave As fsButton.fsButton
    Friend WithEvents gbSettings As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowNotifications As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatistic As System.Windows.Forms.Label
    Friend WithEvents btnClearAllowedIPs As fsButton.fsButton
    Friend WithEvents btnClearBlockedIPs As fsButton.fsButton
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mnuTray = New System.Windows.Forms.ContextMenu
        Me.mnuOpen = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuBuy = New System.Windows.Forms.MenuItem
        Me.mnuUnlock = New System.Windows.Forms.MenuItem
        Me.mnuSepDemo = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.tmrUpdateStat = New System.Windows.Forms.Timer(Me.components)
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdAddPhrase = New fsButton.fsButton
        Me.cmdRemove = New fsButton.fsButton
        Me.cmdClearAll = New fsButton.fsButton
        Me.chkFilter = New System.Windows.Forms.CheckBox
        Me.btnSave = New fsButton.fsButton
        Me.lbPhrases = New System.Windows.Forms.ListBox
        Me.txtPhrase = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.chkStartup = New System.Windows.Forms.CheckBox
        Me.rbPrompt = New System.Windows.Forms.RadioButton
        Me.rbAutoBlock = New System.Windows.Forms.RadioButton
        Me.chkShowNotifications = New System.Windows.Forms.CheckBox
        Me.btnClearBlockedIPs = New fsButton.fsButton
        Me.btnClearAllowedIPs = New fsButton.fsButton
        Me.tmrRenew = New System.Windows.Forms.Timer(Me.components)
        Me.grpPhrases = New System.Windows.Forms.GroupBox
        Me.lblMessage = New System.Windows.Forms.Label
        Me.myTitleBar = New gdtitle.gdTitleBar
        Me.lblCopyright = New System.Windows.Forms.Label
        Me.lnkKey = New System.Windows.Forms.LinkLabel
        Me.lblPassword = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.picmain = New System.Windows.Forms.PictureBox
        Me.lblBlockedContent = New System.Windows.Forms.Label
        Me.gbSettings = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStatistic = New System.Windows.Forms.Label
        Me.grpPhrases.SuspendLayout()
        CType(Me.picmain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSettings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuTray
        '
        Me.mnuTray.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpen, Me.MenuItem2, Me.mnuBuy, Me.mnuUnlock, Me.mnuSepDemo, Me.mnuAbout, Me.mnuExit})
        '
        'mnuOpen
        '
        Me.mnuOpen.DefaultItem = True
        Me.mnuOpen.Index = 0
        Me.mnuOpen.Text = "Open..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuBuy
        '
        Me.mnuBuy.Index = 2
        Me.mnuBuy.Text = "&Buy Now!"
        '
        'mnuUnlock
        '
        Me.mnuUnlock.Index = 3
        Me.mnuUnlock.Text = "Unlock"
        '
        'mnuSepDemo
        '
        Me.mnuSepDemo.Index = 4
        Me.mnuSepDemo.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 5
        Me.mnuAbout.Text = "About..."
        '
        'mnuExit
        '
        Me.mnuExit.Index = 6
        Me.mnuExit.Text = "E&xit"
        '
        'tmrUpdateStat
        '
        Me.tmrUpdateStat.Enabled = True
        Me.tmrUpdateStat.Interval = 300
        '
        'ttMain
        '
        Me.ttMain.AutoPopDelay = 10000
        Me.ttMain.InitialDelay = 500
        Me.ttMain.ReshowDelay = 100
        '
        'cmdAddPhrase
        '
        Me.cmdAddPhrase.BackgroundImage = My.Resources.Resources.Add
        Me.cmdAddPhrase.ButtonTheme = fsButton.fsButton.Themes.office2007_blueish
        Me.cmdAddPhrase.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddPhrase.Location = New System.Drawing.Point(255, 52)
        Me.cmdAddPhrase.Name = "cmdAddPhrase"
        Me.cmdAddPhrase.Size = New System.Drawing.Size(63, 22)
        Me.cmdAddPhrase.TabIndex = 58
        Me.cmdAddPhrase.Text = "&Add"
        Me.cmdAddPhrase.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.cmdAddPhrase, "Add the Private Word or Phrase to the list below.")
        '
        'cmdRemove
        '
        Me.cmdRemove.BackgroundImage = My.Resources.Resources.Add
        Me.cmdRemove.ButtonTheme = fsButton.fsButton.Themes.office2007_blueish
        Me.cmdRemove.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemove.Location = New System.Drawing.Point(182, 178)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(136, 22)
        Me.cmdRemove.TabIndex = 59
        Me.cmdRemove.Text = "&Remove Selected"
        Me.cmdRemove.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.cmdRemove, "Select the word or phrase you would like to remove from the list above and click " & _
                "Remove Selected to remove them.  You may select multiple items in the list.")
        '
        'cmdClearAll
        '
        Me.cmdClearAll.BackgroundImage = My.Resources.Resources.Add
        Me.cmdClearAll.ButtonTheme = fsButton.fsButton.Themes.office2007_blueish
        Me.cmdClearAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClearAll.Location = New System.Drawing.Point(6, 178)
        Me.cmdClearAll.Name = "cmdClearAll"
        Me.cmdClearAll.Size = New System.Drawing.Size(124, 22)
        Me.cmdClearAll.TabIndex = 60
        Me.cmdClearAll.Text = "&Clear All Phrases"
        Me.cmdClearAll.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.cmdClearAll, "Clears all words and phrases in the list above.")
        '
        'chkFilter
        '
        Me.chkFilter.AutoSize = True
        Me.chkFilter.BackColor = System.Drawing.Color.Transparent
        Me.chkFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFilter.ForeColor = System.Drawing.Color.Black
        Me.chkFilter.Location = New System.Drawing.Point(15, 19)
        Me.chkFilter.Name = "chkFilter"
        Me.chkFilter.Size = New System.Drawing.Size(128, 17)
        Me.chkFilter.TabIndex = 47
        Me.chkFilter.Text = "Enable Firewall Fortify"
        Me.ttMain.SetToolTip(Me.chkFilter, "Check this box to enable Firewall Fortify and monitor your Internet activity for " & _
                "any phrase listed in the Private Words and Phrases list.")
        Me.chkFilter.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.BackgroundImage = My.Resources.Resources.button_ok
        Me.btnSave.ButtonTheme = fsButton.fsButton.Themes.office2007_blueish
        Me.btnSave.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(145, 108)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(105, 22)
        Me.btnSave.TabIndex = 57
        Me.btnSave.Text = "&Save Password"
        Me.btnSave.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.btnSave, "Save the password.")
        '
        'lbPhrases
        '
        Me.lbPhrases.FormattingEnabled = True
        Me.lbPhrases.Location = New System.Drawing.Point(6, 80)
        Me.lbPhrases.Name = "lbPhrases"
        Me.lbPhrases.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lbPhrases.Size = New System.Drawing.Size(312, 82)
        Me.lbPhrases.TabIndex = 19
        Me.ttMain.SetToolTip(Me.lbPhrases, "This is your list of private words and phrases that you would like Firewall Fortif" & _
                "y to monitor for you.  You may select multiple items in this list by holding dow" & _
                "n Shift when selecting items.")
        '
        'txtPhrase
        '
        Me.txtPhrase.Location = New System.Drawing.Point(6, 54)
        Me.txtPhrase.Name = "txtPhrase"
        Me.txtPhrase.Size = New System.Drawing.Size(243, 20)
        Me.txtPhrase.TabIndex = 0
        Me.ttMain.SetToolTip(Me.txtPhrase, "Enter the word or phrase you would like Firewall Fortify to monitor in this box a" & _
                "nd click the Add button to add it to the list below.")
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(22, 108)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(119, 20)
        Me.txtPassword.TabIndex = 44
        Me.ttMain.SetToolTip(Me.txtPassword, resources.GetString("txtPassword.ToolTip"))
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'chkStartup
        '
        Me.chkStartup.AutoSize = True
        Me.chkStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartup.ForeColor = System.Drawing.Color.Black
        Me.chkStartup.Location = New System.Drawing.Point(15, 42)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.Size = New System.Drawing.Size(100, 17)
        Me.chkStartup.TabIndex = 48
        Me.chkStartup.Text = "Run On Startup"
        Me.ttMain.SetToolTip(Me.chkStartup, "Run Firewall Fortify automatically when Windows starts.")
        Me.chkStartup.UseVisualStyleBackColor = False
        '
        'rbPrompt
        '
        Me.rbPrompt.AutoSize = True
        Me.rbPrompt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbPrompt.ForeColor = System.Drawing.Color.Black
        Me.rbPrompt.Location = New System.Drawing.Point(18, 161)
        Me.rbPrompt.Name = "rbPrompt"
        Me.rbPrompt.Size = New System.Drawing.Size(115, 17)
        Me.rbPrompt.TabIndex = 49
        Me.rbPrompt.TabStop = True
        Me.rbPrompt.Text = "Ask Me Each Time"
        Me.ttMain.SetToolTip(Me.rbPrompt, "Show an alert each time Firewall Fortify detects a word or phrase from your Priva" & _
                "te Words and Phrases list in any communications between your PC and the Internet" & _
                ".")
        Me.rbPrompt.UseVisualStyleBackColor = True
        '
        'rbAutoBlock
        '
        Me.rbAutoBlock.AutoSize = True
        Me.rbAutoBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAutoBlock.ForeColor = System.Drawing.Color.Black
        Me.rbAutoBlock.Location = New System.Drawing.Point(18, 184)
        Me.rbAutoBlock.Name = "rbAutoBlock"
        Me.rbAutoBlock.Size = New System.Drawing.Size(117, 17)
        Me.rbAutoBlock.TabIndex = 50
        Me.rbAutoBlock.TabStop = True
        Me.rbAutoBlock.Text = "Automatically Block"
        Me.ttMain.SetToolTip(Me.rbAutoBlock, "Automatically block communications between your PC and the Internet that contain w" & _
                "ords or phrases in your Private Words and Phrases list.")
        Me.rbAutoBlock.UseVisualStyleBackColor = True
        '
        'chkShowNotifications
        '
        Me.chkShowNotifications.AutoSize = True
        Me.chkShowNotifications.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chkShowNotifications.ForeColor = System.Drawing.Color.Black
        Me.chkShowNotifications.Location = New System.Drawing.Point(15, 65)
        Me.chkShowNotifications.Name = "chkShowNotifications"
        Me.chkShowNotifications.Size = New System.Drawing.Size(138, 17)
        Me.chkShowNotifications.TabIndex = 62
        Me.chkShowNotifications.Text = "Show Tray Notifications"
        Me.ttMain.SetToolTip(Me.chkShowNotifications, "Show a small notification in the corner of your screen each time Firewall Fortify " & _
                "found and blocked one of your private words and phrases.")
        Me.chkShowNotifications.UseVisualStyleBackColor = True
        '
        'btnClearBlockedIPs
        '
        Me.btnClearBlockedIPs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearBlockedIPs.BackgroundImage = My.Resources.Resources.Add
        Me.btnClearBlockedIPs.ButtonTheme = fsButton.fsButton.Themes.office2007_blueish
        Me.btnClearBlockedIPs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearBlockedIPs.Location = New System.Drawing.Point(453, 25)
        Me.btnClearBlockedIPs.Name = "btnClearBlockedIPs"
        Me.btnClearBlockedIPs.Size = New System.Drawing.Size(136, 22)
        Me.btnClearBlockedIPs.TabIndex = 65
        Me.btnClearBlockedIPs.Text = "Clear Blocked IP List"
        Me.btnClearBlockedIPs.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.btnClearBlockedIPs, resources.GetString("btnClearBlockedIPs.ToolTip"))
        '
        'btnClearAllowedIPs
        '
        Me.btnClearAllowedIPs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearAllowedIPs.BackgroundImage = My.Resources.Resources.Add
        Me.btnClearAllowedIPs.ButtonTheme = fsButton.fsButton.Themes.office2007_blueish
        Me.btnClearAllowedIPs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearAllowedIPs.Location = New System.Drawing.Point(309, 25)
        Me.btnClearAllowedIPs.Name = "btnClearAllowedIPs"
        Me.btnClearAllowedIPs.Size = New System.Drawing.Size(136, 22)
        Me.btnClearAllowedIPs.TabIndex = 66
        Me.btnClearAllowedIPs.Text = "Clear Trusted IP List"
        Me.btnClearAllowedIPs.ThemeColor = System.Drawing.Color.Empty
        Me.ttMain.SetToolTip(Me.btnClearAllowedIPs, resources.GetString("btnClearAllowedIPs.ToolTip"))
        '
        'tmrRenew
        '
        Me.tmrRenew.Enabled = True
        Me.tmrRenew.Interval = 10000
        '
        'grpPhrases
        '
        Me.grpPhrases.BackColor = System.Drawing.Color.Transparent
        Me.grpPhrases.Controls.Add(Me.cmdClearAll)
        Me.grpPhrases.Controls.Add(Me.cmdRemove)
        Me.grpPhrases.Controls.Add(Me.cmdAddPhrase)
        Me.grpPhrases.Controls.Add(Me.lblMessage)
        Me.grpPhrases.Controls.Add(Me.lbPhrases)
        Me.grpPhrases.Controls.Add(Me.txtPhrase)
        Me.grpPhrases.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpPhrases.ForeColor = System.Drawing.Color.Navy
        Me.grpPhrases.Location = New System.Drawing.Point(274, 31)
        Me.grpPhrases.Name = "grpPhrases"
        Me.grpPhrases.Size = New System.Drawing.Size(333, 210)
        Me.grpPhrases.TabIndex = 38
        Me.grpPhrases.TabStop = False
        Me.grpPhrases.Text = "Private Words && Phrases"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMessage.Location = New System.Drawing.Point(12, 16)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(321, 34)
        Me.lblMessage.TabIndex = 42
        Me.lblMessage.Text = "Add private phrases to protect such as credit card numbers, bank accounts, passwo" & _
            "rds, or E-mail addresses."
        '
        'myTitleBar
        '
        Me.myTitleBar.CaptionTitleImage = My.Resources.Resources.cap
        Me.myTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.myTitleBar.HideClose = False
        Me.myTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.myTitleBar.Margin = New System.Windows.Forms.Padding(4)
        Me.myTitleBar.Name = "myTitleBar"
        Me.myTitleBar.Size = New System.Drawing.Size(619, 24)
        Me.myTitleBar.TabIndex = 41
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyright.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.Color.Black
        Me.lblCopyright.Location = New System.Drawing.Point(9, 331)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(259, 12)
        Me.lblCopyright.TabIndex = 57
        Me.lblCopyright.Text = "Copyright © 2009 Sample Vendor, Inc. All Rights Reserved."
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnkKey
        '
        Me.lnkKey.AutoSize = True
        Me.lnkKey.BackColor = System.Drawing.Color.Transparent
        Me.lnkKey.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lnkKey.Location = New System.Drawing.Point(513, 331)
        Me.lnkKey.Name = "lnkKey"
        Me.lnkKey.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.lnkKey.Size = New System.Drawing.Size(93, 16)
        Me.lnkKey.TabIndex = 58
        Me.lnkKey.TabStop = True
        Me.lnkKey.Text = "Enter License Key"
        Me.lnkKey.VisitedLinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.ForeColor = System.Drawing.Color.Black
        Me.lblPassword.Location = New System.Drawing.Point(12, 89)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(182, 13)
        Me.lblPassword.TabIndex = 45
        Me.lblPassword.Text = "Use Password (To See This Screen):"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Location = New System.Drawing.Point(6, 151)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(228, 4)
        Me.Panel2.TabIndex = 60
        '
        'picmain
        '
        Me.picmain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picmain.BackColor = System.Drawing.Color.Transparent
        Me.picmain.Image = My.Resources.Resources._48x48_un
        Me.picmain.Location = New System.Drawing.Point(182, 16)
        Me.picmain.Name = "picmain"
        Me.picmain.Size = New System.Drawing.Size(52, 52)
        Me.picmain.TabIndex = 55
        Me.picmain.TabStop = False
        '
        'lblBlockedContent
        '
        Me.lblBlockedContent.AutoSize = True
        Me.lblBlockedContent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBlockedContent.ForeColor = System.Drawing.Color.Navy
        Me.lblBlockedContent.Location = New System.Drawing.Point(6, 134)
        Me.lblBlockedContent.Name = "lblBlockedContent"
        Me.lblBlockedContent.Size = New System.Drawing.Size(101, 13)
        Me.lblBlockedContent.TabIndex = 61
        Me.lblBlockedContent.Text = "Blocked Content"
        '
        'gbSettings
        '
        Me.gbSettings.BackColor = System.Drawing.Color.Transparent
        Me.gbSettings.Controls.Add(Me.chkShowNotifications)
        Me.gbSettings.Controls.Add(Me.btnSave)
        Me.gbSettings.Controls.Add(Me.rbAutoBlock)
        Me.gbSettings.Controls.Add(Me.lblBlockedContent)
        Me.gbSettings.Controls.Add(Me.picmain)
        Me.gbSettings.Controls.Add(Me.lblPassword)
        Me.gbSettings.Controls.Add(Me.rbPrompt)
        Me.gbSettings.Controls.Add(Me.txtPassword)
        Me.gbSettings.Controls.Add(Me.Panel2)
        Me.gbSettings.Controls.Add(Me.chkFilter)
        Me.gbSettings.Controls.Add(Me.chkStartup)
        Me.gbSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbSettings.ForeColor = System.Drawing.Color.Navy
        Me.gbSettings.Location = New System.Drawing.Point(12, 31)
        Me.gbSettings.Name = "gbSettings"
        Me.gbSettings.Size = New System.Drawing.Size(256, 210)
        Me.gbSettings.TabIndex = 56
        Me.gbSettings.TabStop = False
        Me.gbSettings.Text = "Protection Settings"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btnClearAllowedIPs)
        Me.GroupBox1.Controls.Add(Me.btnClearBlockedIPs)
        Me.GroupBox1.Controls.Add(Me.lblStatistic)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(11, 247)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(595, 77)
        Me.GroupBox1.TabIndex = 62
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Advanced Options"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(7, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 19)
        Me.Label1.TabIndex = 67
        Me.Label1.Text = "Clear your saved history of trusted or blocked IP addresses."
        '
        'lblStatistic
        '
        Me.lblStatistic.AutoSize = True
        Me.lblStatistic.BackColor = System.Drawing.Color.Transparent
        Me.lblStatistic.ForeColor = System.Drawing.Color.Black
        Me.lblStatistic.Location = New System.Drawing.Point(7, 54)
        Me.lblStatistic.Name = "lblStatistic"
        Me.lblStatistic.Size = New System.Drawing.Size(45, 13)
        Me.lblStatistic.TabIndex = 62
        Me.lblStatistic.Text = "Label1"
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(619, 354)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.lnkKey)
        Me.Controls.Add(Me.gbSettings)
        Me.Controls.Add(Me.grpPhrases)
        Me.Controls.Add(Me.myTitleBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.grpPhrases.ResumeLayout(False)
        Me.grpPhrases.PerformLayout()
        CType(Me.picmain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSettings.ResumeLayout(False)
        Me.gbSettings.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
