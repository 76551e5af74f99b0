''' <summary>
''' A PictureBox that shows a filled circle in one of two colors to report an on/off state. The
''' constructor places it on its parent and creates a bitmap of the given size, plus a Graphics
''' object on it that lives as long as the control. It then draws once. activate and deactivate
''' change the state and redraw through updateDrawing, while getValue reads the state back.
''' </summary>
Public Class sign
    Inherits PictureBox
    Private index As Integer
    Private activeColor, inactiveColor As Color
    Private active As Boolean
    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private picWidth As Integer
    Private picHeight As Integer
    Private picture As Bitmap
    Private gr As Graphics
    Public Sub New(ByVal _index As Integer, ByVal _parent As Object, ByVal _x_Pos As Integer, _
    ByVal _y_Pos As Integer, ByVal _active As Boolean, ByVal _picWidth As Integer, _
    ByVal _picHeight As Integer, ByVal _activeColor As Color, ByVal _inactiveColor As Color, _
    Optional ByVal _visible As Boolean = True)
        On Error Resume Next
        index = _index
        par = _parent
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        picWidth = _picWidth
        picHeight = _picHeight
        activeColor = _activeColor
        inactiveColor = _inactiveColor
        active = _active
        Me.Visible = _visible

        picture = New Bitmap(picWidth, picHeight)
        gr = Graphics.FromImage(picture)

        Me.SetBounds(x_Pos, y_Pos, picWidth, picHeight)
        Me.Parent = par

        updateDrawing()

    End Sub
    Private Sub updateDrawing()
        On Error Resume Next
        Dim brush As New SolidBrush(inactiveColor)
        If active Then
            brush.Color = activeColor
        End If
        ' The ellipse fills the whole bitmap, so each redraw covers the previous color entirely.
        gr.FillEllipse(brush, New Rectangle(0, 0, picWidth, picHeight))
        Me.Image = picture
        brush.Dispose()
    End Sub
    Public Sub activate()
        On Error Resume Next
        active = True
        updateDrawing()
    End Sub
    Public Sub deactivate()
        On Error Resume Next
        active = False
        updateDrawing()
    End Sub
    Public Function getValue() As Boolean
        On Error Resume Next
        Return active
    End Function
End Class
