''' <summary>
''' Wraps one flat WinForms Button that acts as a single choice in a column of choices. The enabled
''' field records whether this choice is the highlighted one, and the button shows that as an Aqua
''' or Gray back color. The owner creates it, calls enable and disable to move the highlight, and
''' listens for selected, which a click raises with the button's index only while it is not
''' highlighted. EnableSelectButton is separate: it sets the Button's own Enabled property, which
''' decides whether clicks arrive at all, and leaves the highlight untouched.
''' </summary>
Public Class selectButton
    Private WithEvents butt As Button
    Private enabled As Boolean
    Private x_Pos, y_Pos As Integer
    Private height, width As Integer
    Private par As Object
    Private visible As Boolean
    Private index As Integer
    ''' <summary>
    ''' Declared without As, so both colors are held as Object and each use casts them back with
    ''' CType; being Shared, every instance uses the same pair.
    ''' </summary>
    Private Shared enabledColor = Color.Aqua, disabledColor = Color.Gray
    Public Sub New(ByVal _index As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, Optional ByVal _width As Integer = 30, Optional ByVal _height As Integer = 30, Optional ByVal _enabled As Boolean = False, Optional ByVal _visible As Boolean = True)
        butt = New Button
        On Error Resume Next
        width = _width
        height = _height
        par = _parent
        enabled = _enabled
        index = _index
        x_Pos = _x
        y_Pos = _y
        visible = _visible

        If enabled = True Then
            butt.BackColor = CType(enabledColor, Color)      'Change button color
        Else
            butt.BackColor = CType(disabledColor, Color)
        End If
        butt.FlatStyle = FlatStyle.Flat
        butt.SetBounds(x_Pos, y_Pos, width, height)          'Set button size and position
        butt.Parent = par                                    'Set button parent
        butt.Visible = visible                               'Show button unless asked hidden

    End Sub
    Public Sub EnableSelectButton(ByVal Enable As Boolean)
        butt.Enabled = Enable
    End Sub
    Public Sub enable()
        On Error Resume Next
        enabled = True
        butt.BackColor = CType(enabledColor, Color)       'Change button color
    End Sub
    Public Sub disable()
        On Error Resume Next
        enabled = False
        butt.BackColor = CType(disabledColor, Color)      'Change button color
    End Sub
    Public Function isEnabled() As Boolean
        On Error Resume Next
        Return enabled

    End Function
    Private Sub click() Handles butt.Click
        On Error Resume Next
        If enabled = False Then
            RaiseEvent selected(index)
        End If
    End Sub
    Public Sub show()
        On Error Resume Next
        visible = True
        butt.Visible = True
    End Sub
    Public Sub hide()
        On Error Resume Next
        visible = False
        butt.Visible = False
    End Sub
    Public Function getButt() As Button
        On Error Resume Next
        Return butt
    End Function

    Public Event selected(ByVal i As Integer)
End Class
