Imports xcore.core
''' <summary>
''' The About dialog: the product name, its version and the copyright line.
''' </summary>
Public Class frmAbout
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'Optimize for ownerdraw/Performance
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        adjustForDPI(Me, 0, 0)
        Me.BackgroundImage = frmBackground(Me.Width, Me.Height)

        Me.myTitleBar.Text = "About " & Application.ProductName
        Me.lblProduct.Text = Application.ProductName
        Me.lblVersion.Text = "Version " & Application.ProductVersion
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

    Private Sub myTitleBar_OnCloseBoxClicked() Handles myTitleBar.OnCloseBoxClicked
        Me.Close()
    End Sub
End Class
