<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrompt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents myTitleBar As gdtitle.gdTitleBar
    Friend WithEvents cmdAllow As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents chkAlways As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdBlock As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrompt))
        Me.myTitleBar = New gdtitle.gdTitleBar
        Me.cmdBlock = New System.Windows.Forms.Button
        Me.cmdAllow = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.chkAlways = New System.Windows.Forms.CheckBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'myTitleBar
        '
        Me.myTitleBar.CaptionTitleImage = Global.FirewallFortify.My.Resources.Resources.cap
        Me.myTitleBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.myTitleBar.HideClose = True
        Me.myTitleBar.Location = New System.Drawing.Point(0, 0)
        Me.myTitleBar.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.myTitleBar.Name = "myTitleBar"
        Me.myTitleBar.Size = New System.Drawing.Size(560, 24)
        Me.myTitleBar.TabIndex = 42
        '
        'cmdBlock
        '
        Me.cmdBlock.BackgroundImage = Global.FirewallFortify.My.Resources.Resources.Block
        Me.cmdBlock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdBlock.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBlock.Location = New System.Drawing.Point(471, 164)
        Me.cmdBlock.Name = "cmdBlock"
        Me.cmdBlock.Size = New System.Drawing.Size(77, 39)
        Me.cmdBlock.TabIndex = 46
        Me.cmdBlock.Text = "&Block"
        Me.cmdBlock.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAllow
        '
        Me.cmdAllow.BackgroundImage = Global.FirewallFortify.My.Resources.Resources.Allow
        Me.cmdAllow.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.cmdAllow.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAllow.Location = New System.Drawing.Point(388, 164)
        Me.cmdAllow.Name = "cmdAllow"
        Me.cmdAllow.Size = New System.Drawing.Size(77, 39)
        Me.cmdAllow.TabIndex = 47
        Me.cmdAllow.Text = "&Allow"
        Me.cmdAllow.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.Color.Transparent
        Me.lblMessage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(96, 41)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(452, 29)
        Me.lblMessage.TabIndex = 48
        Me.lblMessage.Text = "Firewall Fortify has detected a dangerous action."
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Location = New System.Drawing.Point(96, 70)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(452, 86)
        Me.lblInfo.TabIndex = 49
        Me.lblInfo.Text = "<info>"
        '
        'chkAlways
        '
        Me.chkAlways.BackColor = System.Drawing.Color.Transparent
        Me.chkAlways.Location = New System.Drawing.Point(99, 177)
        Me.chkAlways.Name = "chkAlways"
        Me.chkAlways.Size = New System.Drawing.Size(262, 23)
        Me.chkAlways.TabIndex = 50
        Me.chkAlways.Text = "Always do this action for the IP: 203.0.113.123"
        Me.chkAlways.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = Global.FirewallFortify.My.Resources.Resources._protected
        Me.PictureBox2.Location = New System.Drawing.Point(10, 31)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(80, 80)
        Me.PictureBox2.TabIndex = 51
        Me.PictureBox2.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(96, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(243, 18)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Do you want to Allow or Block this action?"
        '
        'frmPrompt
        '
        Me.ClientSize = New System.Drawing.Size(560, 215)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.chkAlways)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdAllow)
        Me.Controls.Add(Me.cmdBlock)
        Me.Controls.Add(Me.myTitleBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrompt"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
