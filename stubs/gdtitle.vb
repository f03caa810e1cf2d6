' Stand-in for the maker's gdtitle library, which can't be had: the title bar of the program's
' borderless forms, with a close box at its right.
Namespace gdtitle

    Public Class gdTitleBar
        Inherits UserControl

        Public Event OnCloseBoxClicked()

        Private captionImage As Image
        Private hideCloseBox As Boolean

        Public Sub New()
            SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property CaptionTitleImage() As Image
            Get
                Return captionImage
            End Get
            Set(ByVal value As Image)
                captionImage = value
                Invalidate()
            End Set
        End Property

        Public Property HideClose() As Boolean
            Get
                Return hideCloseBox
            End Get
            Set(ByVal value As Boolean)
                hideCloseBox = value
                Invalidate()
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Private ReadOnly Property closeBox() As Rectangle
            Get
                Return New Rectangle(Width - Height, 0, Height, Height)
            End Get
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Color.Navy)
            If captionImage IsNot Nothing Then e.Graphics.DrawImage(captionImage, ClientRectangle)
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, Text, bold, New Rectangle(6, 0, Width - Height - 6, Height), Color.White, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
                If Not hideCloseBox Then
                    TextRenderer.DrawText(e.Graphics, "X", bold, closeBox, Color.White, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
                End If
            End Using
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If Not hideCloseBox And closeBox.Contains(e.Location) Then RaiseEvent OnCloseBoxClicked()
        End Sub

    End Class

End Namespace
