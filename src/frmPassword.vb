' Password dialog that hides the main window while it is open and reports through ValidPass
' whether the typed text matched the decrypted "PKey" application setting. Pressing Enter or
' clicking OK runs the check. A match sets the flag and closes the form, while a mismatch shows a
' message and keeps the form open. Cancel, Escape and the title-bar close box all close the form
' with the flag false. The main window is shown again on close only if it was visible when the
' form loaded.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports xcore.core
Public Class frmPassword
    Dim oldState As Boolean = False
    Dim boolValidPass As Boolean = False
    Public ReadOnly Property ValidPass() As Boolean
        Get
            Return boolValidPass
        End Get
    End Property
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        'Optimize for ownerdraw/Performance
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        CheckPassword()
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        boolValidPass = False
        Me.Close()
    End Sub
    Private Sub frmPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        adjustForDPI(Me, 0, 0)
        Me.BackgroundImage = frmBackground(Me.Width, Me.Height)

        txtPassword.Text = ""
        txtPassword.Select()
        ' This must be read before the next line hides the window. In the reverse order it would
        ' always record False, and the window would never be shown again on close.
        oldState = AppContext.MainForm.Visible
        AppContext.MainForm.Visible = False
    End Sub
    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown
        If e.KeyCode = Keys.Enter Then
            CheckPassword()
        End If
        If e.KeyCode = Keys.Escape Then
            boolValidPass = False
            Me.Close()
        End If
    End Sub
    Private Sub CheckPassword()

        ' An attempt succeeds only when the typed text equals the result of decrypting the stored
        ' "PKey" value.
        If txtPassword.Text = UsefullFunctions.Decrypt(myAppSettings.getValue("PKey", String.Empty)) Then
            boolValidPass = True
            Me.Close()
        Else
            MessageBox.Show("You have entered an incorrect password.", Application.ProductName, MessageBoxButtons.OK)
            boolValidPass = False
            ' Focus goes back to the text box, so the user can try again without the form closing.
            txtPassword.Select()
        End If

    End Sub

    Private Sub myTitleBar_OnCloseBoxClicked() Handles myTitleBar.OnCloseBoxClicked
        boolValidPass = False
        Me.Close()
    End Sub
    Private Sub myTitleBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myTitleBar.Load

    End Sub
    Private Sub frmPassword_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If oldState Then
            AppContext.MainForm.Show()
        End If
    End Sub
End Class
