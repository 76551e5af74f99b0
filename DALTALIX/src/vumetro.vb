''' <summary>
''' Draws level meters as stacks of brick PictureBoxes placed directly on a parent control. A
''' vumetro builds 20 bricks from bottom to top, colours them in three bands and lights as many as
''' an integer value of 0 to 100 calls for. The value is set through setValue, which raises a
''' private event handled by update. A brick keeps its lit colour and shows gray while inactive.
''' vumetroPanel places 1 to 16 vumetros side by side.
''' </summary>
Public Class vumetro
    Private box As FlowLayoutPanel
    Private bricks As brick()
    Private val As Integer
    Private par As Object
    Private index As Integer
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private bkWidth As Integer
    Private bkHeight As Integer
    Private color1 As Color
    Private color2 As Color
    Private color3 As Color

    Private visible As Boolean
    ''' <summary>
    ''' With 20 bricks, lim1 = 50 gives Int(20*50/100) = 10 and lim2 = 85 gives Int(17) = 17. So
    ''' bricks 1 to 10 get color1, 11 to 17 get color2 and 18 to 20 get color3.
    ''' </summary>
    Private Shared numBricks As Integer = 20
    Private Shared lim1 As Integer = 50
    Private Shared lim2 As Integer = 85

    Public Sub New(ByVal _index As Integer, ByVal _parent As Object, ByVal _x As Integer, ByVal _y As Integer, ByVal _color1 As Color, ByVal _color2 As Color, ByVal _color3 As Color, ByVal _bkWidth As Integer, ByVal _bkHeight As Integer, Optional ByVal _visible As Boolean = True)

        ' This gives indexes 0 to 20. Bricks use 1 to 20, and slot 0 stays empty.
        ReDim Me.bricks(numBricks)
        Me.index = _index
        Me.par = _parent
        Me.x_Pos = _x
        Me.y_Pos = _y
        Me.color1 = _color1
        Me.color2 = _color2
        Me.color3 = _color3
        Me.bkWidth = _bkWidth
        Me.bkHeight = _bkHeight
        Me.visible = _visible

        Me.createBricks()

        Dim i As Integer
        For i = 1 To Int(numBricks * lim1 / 100)
            Me.bricks(i).setColor(Me.color1)
        Next
        For i = Int(numBricks * lim1 / 100) + 1 To Int(numBricks * lim2 / 100)
            Me.bricks(i).setColor(Me.color2)
        Next
        For i = Int(numBricks * lim2 / 100) + 1 To numBricks
            Me.bricks(i).setColor(Me.color3)
        Next

        If Me.visible Then
            Me.show()
        Else
            Me.hide()
        End If
        Me.val = 0

        ' This is called directly, without the event. With val at 0, the first loop darkens bricks
        ' 1 to 20 and the second loop runs from 1 to 0, so nothing is lit.
        Me.update(0)

    End Sub

    Private Sub createBox()
        Me.box = New FlowLayoutPanel
        Me.box.Parent = Me.par
        Me.box.SetBounds(Me.x_Pos, Me.y_Pos, Me.bkWidth, Me.bkHeight * numBricks)
        Me.box.AutoSize = True
        Me.box.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.box.FlowDirection = FlowDirection.BottomUp
        Me.box.Show()
    End Sub

    Private Sub createBricks()
        For i = 1 To numBricks
            ' Brick i sits (20 - i) brick heights below y_Pos, so brick 1 is at the bottom and
            ' brick 20 is at the top, at y_Pos.
            Me.bricks(i) = New brick(i, Me.par, Me.x_Pos, Me.y_Pos + (numBricks - i) * Me.bkHeight, Me.bkWidth, Me.bkHeight, Color.Green, False)
        Next
    End Sub

    Private Sub update(ByVal oldVal As Integer) Handles Me.valueChanged
        Dim i As Integer
        ' The same (val + 1) as the lighting loop below, so a value shows the same bricks whether
        ' it was reached rising or falling. Int rounds down, so a negative value gives a negative
        ' start. Max clamps it so the loop starts at brick 1.
        For i = Math.Max(Int((val + 1) * numBricks / 100), 0) + 1 To numBricks
            Me.bricks(i).deactivate()
        Next

        ' Lighting starts just above what the old value had lit, because lower bricks are assumed
        ' to be on already. For example, from 30 to 50: start Int(30*20/100)+1 = 7, end
        ' Int(51*20/100) = 10, so bricks 7 to 10 light up. From 50 to 30 the range runs 11 to 6,
        ' which is empty, and the first loop darkens 7 to 20. Min keeps values above 100 at brick
        ' 20.
        For i = Math.Max(Int(oldVal * numBricks / 100), 0) + 1 To Math.Min(Int((val + 1) * numBricks / 100), numBricks)
            Me.bricks(i).activate()
        Next

    End Sub

    Public Sub setValue(ByVal _val As Integer)
        Dim oldValue As Integer

        oldValue = Me.val
        Me.val = _val
        ' The event is raised even when the value has not changed, so update recomputes the bricks
        ' every time.
        RaiseEvent valueChanged(oldValue)
    End Sub

    Public Sub show()
        For i = 1 To numBricks
            Me.bricks(i).Visible = True
        Next
        Me.visible = True
    End Sub
    Public Sub hide()
        For i = 1 To numBricks
            Me.bricks(i).Visible = False
        Next
        Me.visible = False
    End Sub
    Public Sub bringToFront()
        For i = 1 To numBricks
            Me.bricks(i).BringToFront()
        Next
    End Sub

    Private Event valueChanged(ByVal oldVal As Integer)

End Class

Public Class brick
    Inherits PictureBox

    Private active As Boolean
    Private color As Color
    Private index As Integer
    Private Shared inactiveColor As Color = Color.Gray

    Public Sub activate()
        Me.active = True
        Me.BackColor = Me.color
    End Sub

    Public Sub deactivate()
        Me.active = False
        Me.BackColor = inactiveColor
    End Sub

    Public Sub New(ByVal _index As Integer, ByVal _parent As Object, ByVal _x As Integer, ByVal _y As Integer, ByVal _width As Integer, ByVal _height As Integer, ByVal _color As Color, Optional ByVal _active As Boolean = False)
        Me.index = _index
        Me.Parent = _parent
        Me.Left = _x
        Me.Top = _y
        Me.Width = _width
        Me.Height = _height
        Me.color = _color
        Me.active = _active

        If Me.active Then
            Me.BackColor = Me.color
        Else
            Me.BackColor = inactiveColor
        End If
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Show()

    End Sub

    Public Sub setColor(ByVal _color As Color)
        Me.color = _color
        ' An inactive brick stays gray, and the new colour appears on its next activate.
        If Me.active Then
            Me.BackColor = Me.color
        End If
    End Sub

End Class

Public Class vumetroPanel
    Private index As Object
    Private vumetros() As vumetro
    Private numVumetros As Integer

    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private bkWidth As Integer
    Private bkHeight As Integer
    Private color1 As Color
    Private color2 As Color
    Private color3 As Color

    Private visible As Boolean
    Private name As String
    Private distance As Integer
    Public Sub New(ByVal _index As Integer, ByVal _parent As Object, ByVal _numVumetros As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _distance As Integer, ByVal _color1 As Color, ByVal _color2 As Color, ByVal _color3 As Color, ByVal _bkWidth As Integer, ByVal _bkHeight As Integer, Optional ByVal _visible As Boolean = True, Optional ByVal _name As String = "vumetro")
        ' This gives slots 0 to 16 whatever the count. getVumetro returns Nothing for a slot above
        ' numVumetros, and throws for an index outside 0 to 16.
        ReDim Me.vumetros(16)

        Me.numVumetros = _numVumetros
        ' The check runs before any other field is set, so a rejected count leaves nothing built.
        If (Me.numVumetros > 16 Or Me.numVumetros <= 0) Then
            Dim excep As ArgumentException = New ArgumentException("Number of vumetros must be between 1 and 16")
            Throw excep
        End If

        If (Me.numVumetros < 16) Then
            For i = Me.numVumetros + 1 To 16
                Me.vumetros(i) = Nothing
            Next
        End If


        Me.index = _index
        Me.par = _parent
        Me.x_Pos = _x
        Me.y_Pos = _y
        Me.bkWidth = _bkWidth
        Me.bkHeight = _bkHeight
        Me.color1 = _color1
        Me.color2 = _color2
        Me.color3 = _color3
        Me.distance = _distance
        Me.visible = _visible
        Me.name = _name

        Me.createVumetros()

        If Me.visible Then
            Me.show()
        Else
            Me.hide()
        End If

    End Sub

    Private Sub createVumetros()
        For i = 1 To Me.numVumetros
            ' Meters are spaced one brick width plus distance apart. For example, with bkWidth 10
            ' and distance 5 they sit at x_Pos, x_Pos+15, x_Pos+30, and so on. Each one is created
            ' visible, and the panel's show or hide is applied afterwards.
            Me.vumetros(i) = New vumetro(i, Me.par, Me.x_Pos + (i - 1) * (Me.bkWidth + Me.distance), Me.y_Pos, Me.color1, Me.color2, Me.color3, Me.bkWidth, Me.bkHeight, True)
        Next
    End Sub
    Public Function getVumetro(ByVal i As Integer) As vumetro
        Return Me.vumetros(i)
    End Function

    Public Sub show()
        For i = 1 To Me.numVumetros
            Me.vumetros(i).show()
        Next
        Me.visible = True
    End Sub

    Public Sub hide()
        For i = 1 To Me.numVumetros
            Me.vumetros(i).hide()
        Next
        Me.visible = False
    End Sub
End Class
