''' <summary>
''' Panel that draws a one-pixel border in BorderColor along its outer edge on each paint. Resizing
''' and changing BorderColor both invalidate, so the border follows the new size or colour; the pen
''' is disposed after each draw.
''' </summary>
Public Class usrPanel

    Private _BorderColor As Color

    Private Sub usrPanel_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim myPen As New Pen(BorderColor, 1)

        e.Graphics.DrawRectangle(myPen, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
        myPen.Dispose()
        myPen = Nothing
    End Sub

    Private Sub usrPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Invalidate()
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property BorderColor As Color
        Get
            Return _BorderColor
        End Get
        Set(value As Color)
            _BorderColor = value
            Me.Invalidate()
        End Set
    End Property

End Class
