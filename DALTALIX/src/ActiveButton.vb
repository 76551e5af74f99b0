' Turns a Windows Forms Button into a two-state toggle. Each click flips an internal on/off flag,
' paints the button aqua when on and gray when off, and then raises clicked with the index given
' at construction, so one handler can serve many buttons. The constructor places the button on the
' parent and sets its first color and visibility. show, hide, setName and bringToFront pass
' straight through to the button.
Imports System.Drawing.Color
Imports System.Windows.Forms.Button
Public Class activeButton

    Private WithEvents butt As New Button 'il pulsante per cui questa classe è l'interfaccia
    Private enabled As Boolean 'stato del pulsante (acceso/spento)
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private height As Integer
    Private width As Integer
    Private par As Object
    Private visible As Boolean
    Private index As Integer
    Private EnabledActiveButton As Boolean = False

    ''' <summary>
    ''' Shared, so every instance uses the same pair of colors. Declared without a type, so they are
    ''' held as Object.
    ''' </summary>
    Private Shared enabledColor = Color.Aqua
    Private Shared disabledColor = Color.Gray

    Public Sub New(ByVal _index As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, Optional ByVal _width As Integer = 30, Optional ByVal _height As Integer = 30, Optional ByVal _enabled As Boolean = False, Optional ByVal _visible As Boolean = True)
        On Error Resume Next
        width = _width
        height = _height
        par = _parent
        enabled = _enabled
        index = _index
        x_Pos = _x
        y_Pos = _y
        visible = _visible
        If enabled Then
            butt.BackColor = enabledColor
        Else
            butt.BackColor = disabledColor
        End If
        butt.SetBounds(x_Pos, y_Pos, width, height)
        butt.Parent = par
        butt.Visible = visible
    End Sub

    ''' <summary>
    ''' Sets the Button's Enabled property, which blocks clicks. It does not touch the on/off flag
    ''' or the color.
    ''' </summary>
    Public Sub EnableActiveButton(ByVal Enable As Boolean)

        EnabledActiveButton = Enable
        butt.Enabled = Enable
    End Sub

    Public Sub enable()
        On Error Resume Next
        enabled = True
        butt.BackColor = enabledColor
    End Sub

    Public Sub disable()
        On Error Resume Next
        enabled = False
        butt.BackColor = disabledColor
    End Sub

    Public Function isEnabled() As Boolean
        On Error Resume Next
        Return enabled
    End Function

    ''' <summary>
    ''' The flag is flipped before the event is raised, so a clicked handler that calls isEnabled
    ''' sees the new state.
    ''' </summary>
    Private Sub click() Handles butt.Click
        On Error Resume Next
        If enabled Then
            disable()
        Else
            enable()
        End If
        RaiseEvent clicked(index)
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

    Public Sub setName(ByVal newName As String)
        On Error Resume Next
        butt.Text = newName
    End Sub

    Public Sub bringToFront()
        On Error Resume Next
        butt.BringToFront()
    End Sub

    Public Event clicked(ByVal i As Integer)
End Class
