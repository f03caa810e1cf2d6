' Allow/Block dialog whose answer the caller reads from Allow after the form closes. Only the
' Allow button sets the flag true. Block sets it false, and closing the form any other way leaves
' it at its initial False.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports xcore.core
Public Class frmPrompt
    Dim boolAllow As Boolean = False
    Public ReadOnly Property Allow() As Boolean
        Get
            Return boolAllow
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
    Private Sub cmdAllow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAllow.Click
        boolAllow = True
        Me.Close()
    End Sub
    Private Sub cmdBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBlock.Click
        boolAllow = False
        Me.Close()
    End Sub

    Private Sub frmPrompt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        adjustForDPI(Me, 0, 0)
        ' The background is generated after the DPI adjustment call, using the form's width and
        ' height at that point.
        Me.BackgroundImage = frmBackground(Me.Width, Me.Height)

    End Sub
    Private Sub myTitleBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles myTitleBar.Load

    End Sub
End Class
