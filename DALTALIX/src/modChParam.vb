' Builds mixer channel strips and slider banks from NewController sliders and other controls,
' placed on a parent that is held as a late-bound Object. outputControl lays out one output strip
' at fixed offsets from its position: a sunken frame, a vertical gain slider, a meter column, a
' limiter, an equalizer and a delay. It shows or hides those five controls together, and enables
' or disables all but the meter and the frame. panel lays out 1 to 16 sliders in a row, held in
' 1-based arrays, and turns each slider's ValueChanged into its own valueChanged event carrying
' the panel index and the slider's slot.
Option Explicit On

Public Class outputControl

    ''' <summary>
    ''' The parent is late-bound: par.backColor is read by name, and CType turns par into a Control
    ''' for the Parent assignments.
    ''' </summary>
    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private index As Integer
    Private name As String
    Private visible As Boolean
    Private box1 As PictureBox
    Public gainControl As NewController
    Public vumetroColumn As vumetro
    Public limiter As limitadorControl
    Public equalizer As eqControl
    Public delay As delayControl

    ''' <summary>
    ''' Stores the position and parent before createComponents, which places everything relative to
    ''' them, and then shows the strip.
    ''' </summary>
    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object)

        On Error Resume Next

        Me.index = _index
        Me.x_Pos = _x_Pos
        Me.y_Pos = _y_Pos
        Me.par = _parent
        Me.visible = True
        Me.name = "Channel control"
        Call createComponents()
        Call show()

    End Sub

    ''' <summary>
    ''' Enables or disables the equalizer, limiter, gain slider and delay; the meter column and
    ''' frame are left unchanged.
    ''' </summary>
    Public Sub EnableOutputControl(ByVal Enable As Boolean)

        On Error Resume Next

        Call equalizer.EnableEqControl(Enable)
        Call limiter.EnableLimitadorControl(Enable)
        gainControl.Enabled = Enable
        Call delay.EnableDelayControl(Enable)
    End Sub

    Private Sub createComponents()

        On Error Resume Next

        box1 = New PictureBox

        ' The frame spans x_Pos - 4 to x_Pos + 118, enough to enclose the gain slider from x_Pos +
        ' 50 to x_Pos + 110 and the meter that starts at x_Pos + 5; SendToBack keeps it beneath
        ' them.
        box1.SetBounds(x_Pos - 4, y_Pos, 122, 490)
        box1.Parent = CType(Me.par, Control)
        box1.BorderStyle = BorderStyle.Fixed3D
        box1.SendToBack()

        gainControl = New NewController

        ' The slider's TabIndex takes the channel index.
        gainControl.TabIndex = index

        gainControl.Parent = CType(Me.par, Control)
        gainControl.SetBounds(x_Pos + 50, y_Pos + 5, 60, 480)
        ' The gain range runs from -100 to 12.
        gainControl.MaxValue = 12
        gainControl.MinValue = -100
        gainControl.ShowValue = NewController.chooseText.Up
        gainControl.BorderWidth = 3
        gainControl.TickFrequency = 10
        gainControl.scrollHeight = 60
        gainControl.skeletonWidth = 7
        gainControl.Margin = New Padding(5)
        gainControl.PointZero = True
        gainControl.BringToFront()
        gainControl.ShowLabel = True
        gainControl.Name = "Gain"
        gainControl.Label.TextAlign = ContentAlignment.MiddleCenter
        gainControl.Label.BackColor = Color.Black
        gainControl.Label.ForeColor = Color.White
        gainControl.Label.Font = New Font("Times New Roman", 12, FontStyle.Bold, GraphicsUnit.Point)

        gainControl.BackColor = Color.Black
        gainControl.TickColor = Color.White
        gainControl.skeletonColor = Color.DarkGray
        gainControl.SkeletonColorGraduation = True
        gainControl.scrollColor = Color.DarkGoldenrod
        gainControl.ScrollColorGraduation = True
        ' This is a late-bound read, so the parent must expose a backColor member; the value box
        ' then takes the parent's background color.
        gainControl.TextBox.BackColor = CType(par.backColor, Color)
        gainControl.zeroColor = Color.Red

        vumetroColumn = New vumetro(index, par, x_Pos + 5, y_Pos + 5, Color.Green, Color.Orange, Color.Red, 40, 24, True)
        vumetroColumn.bringToFront()

        ' The limiter and delay share the column at x_Pos + 145, with the delay 360 pixels lower;
        ' the equalizer sits further right, at x_Pos + 230.
        limiter = New limitadorControl(index, x_Pos + 145, y_Pos, par, 0, 2, 10, 100, 6, False)

        equalizer = New eqControl(index, x_Pos + 230, y_Pos, par, 405, 280, True, "Trinca de equalizadores")

        delay = New delayControl(index, x_Pos + 145, y_Pos + 360, par, "delay")

    End Sub

    ''' <summary>
    ''' Shows the five child controls; neither show nor hide touches the frame.
    ''' </summary>
    Public Sub show()

        On Error Resume Next

        gainControl.Show()
        vumetroColumn.show()
        limiter.show()
        equalizer.show()
        delay.show()
    End Sub

    Public Sub hide()

        On Error Resume Next

        gainControl.Hide()
        vumetroColumn.hide()
        limiter.hide()
        equalizer.hide()
        delay.hide()
    End Sub

End Class

''' <summary>
''' A row of sliders stored in slots 1 to num of 17-element arrays; slot 0 is never assigned.
''' </summary>
Public Class panel

    Private num As Integer
    Private slHeight As Integer, slWidth As Integer
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private par As Object
    Private distance As Integer
    Private max As Integer, min As Integer
    Private btHeight As Integer
    Private rtHeight As Integer
    Private smallStepPieces As Integer
    Private mediumStepPieces As Integer
    Private largeStepPieces As Integer
    Private name As String
    Private index As Integer
    Private visible As Boolean
    ''' <summary>
    ''' Declared with an upper bound of 16, which gives indexes 0 to 16.
    ''' </summary>
    Private controllers(16) As NewController 'OJO!!VELOCIDAD
    Private initVals(16) As Double 'OJO!!VELOCIDAD

    Public Sub New(ByVal _index As Integer, ByVal _numControllers As Integer, _
    ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, _
    ByVal _initVals() As Double, _
    Optional ByVal _min As Double = -18, Optional ByVal _max As Double = 12, _
    Optional ByVal _distance As Integer = 20, Optional ByVal _slHeight As Integer = 100, _
    Optional ByVal _slWidth As Integer = 30, Optional ByVal _btHeight As Integer = 25, _
    Optional ByVal _rtHeight As Integer = 15, Optional ByVal _smallStepPieces As Double = 100, _
    Optional ByVal _mediumStepPieces As Double = 10, Optional ByVal _largeStepPieces As Double = 5, _
    Optional ByVal _name As String = "Panel", Optional ByVal _visible As Boolean = True)

        On Error Resume Next

        Me.num = _numControllers
        ' Rejects counts outside 1 to 16. On Error GoTo 0 drops the Resume Next handler first;
        ' otherwise the Throw would be skipped and construction would carry on.
        If Me.num > 16 Or Me.num <= 0 Then
            Dim myException As New ArgumentException( _
            "Number of controllers must be between 1 and 16")
            On Error GoTo 0
            Throw myException
        Else
            ' Slots past num are cleared, so getLinController returns Nothing for them.
            If Me.num < 16 Then
                For x As Integer = num + 1 To 16
                    controllers(x) = Nothing
                    initVals(x) = 0
                Next
            End If

            ' The caller's array is read at indexes 1 to num, matching the 1-based slots; element
            ' 0 is not read.
            For index As Integer = 1 To num
                initVals(index) = _initVals(index)
            Next
        End If

        Me.index = NOTHING
        Me.index = _index
        ' CInt rounds the Double limits half to even, so a minimum of -17.5 becomes -18.
        Me.max = CInt(_max)
        Me.min = CInt(_min)
        Me.slHeight = _slHeight
        Me.slWidth = _slWidth
        Me.btHeight = _btHeight
        Me.rtHeight = _rtHeight
        Me.smallStepPieces = CInt(_smallStepPieces)
        Me.mediumStepPieces = CInt(_mediumStepPieces)
        Me.largeStepPieces = CInt(_largeStepPieces)

        Me.x_Pos = _x
        Me.y_Pos = _y

        Me.par = _parent
        Me.distance = _distance
        Me.visible = _visible
        Me.name = _name

        ' The controllers are built before show or hide runs, because both loop over them.
        Call createControllers()

        If Me.visible Then
            Call show()
        Else
            Call hide()
        End If

    End Sub

    ''' <summary>
    ''' Slider x goes to x_Pos + 49 * (x - 1), so slider 3 sits at x_Pos + 98; at 44 pixels wide,
    ''' each slider leaves a 5-pixel gap. The sliders start disabled, and each one's TabIndex equals
    ''' its slot, which gainChanged relies on.
    ''' </summary>
    Private Sub createControllers()

        On Error Resume Next

        For x As Integer = 1 To num

            controllers(x) = New NewController
            controllers(x).TabIndex = x

            controllers(x).Parent = CType(Me.par, Control)
            controllers(x).SetBounds(x_Pos + 49 * (x - 1), y_Pos, 44, 160)
            controllers(x).MaxValue = 12
            controllers(x).MinValue = -100
            controllers(x).ShowValue = NewController.chooseText.Up
            controllers(x).BorderWidth = 0
            controllers(x).TickFrequency = 10
            controllers(x).scrollHeight = 25
            controllers(x).skeletonWidth = 10
            controllers(x).Margin = New Padding(2)
            controllers(x).PointZero = True

            controllers(x).BackColor = Color.Black
            controllers(x).TickColor = Color.White
            controllers(x).skeletonColor = Color.DarkGray
            controllers(x).SkeletonColorGraduation = True
            controllers(x).scrollColor = Color.DarkGoldenrod
            controllers(x).ScrollColorGraduation = True
            controllers(x).TextBox.BackColor = CType(par.backColor, Color)
            controllers(x).zeroColor = Color.Red
            controllers(x).Enabled = False

            ' All sliders share one handler, which tells them apart by the sender.
            AddHandler controllers(x).ValueChanged, AddressOf gainChanged

        Next
    End Sub

    ''' <summary>
    ''' The parameter is untyped and converted with CInt; slot 0 and slots beyond num yield Nothing.
    ''' </summary>
    Public Function getLinController(ByVal i) As NewController
        On Error Resume Next
        Return Me.controllers(CInt(i))
    End Function

    Public Function getIndex() As Integer
        On Error Resume Next
        Return Me.index
    End Function

    ''' <summary>
    ''' Re-raises the change as valueChanged(panel index, slot), reading TabIndex late-bound from
    ''' the sender; slider 3 of panel 2 gives (2, 3).
    ''' </summary>
    Private Sub gainChanged(ByVal sender As Object)

        On Error Resume Next

        RaiseEvent valueChanged(index, sender.tabindex)
    End Sub

    ''' <summary>
    ''' Only slots 1 to num are touched, both here and in hide.
    ''' </summary>
    Public Sub show()
        On Error Resume Next
        Me.visible = True
        For x As Integer = 1 To Me.num
            Me.controllers(x).Show()
        Next
    End Sub

    Public Sub hide()
        On Error Resume Next
        Me.visible = False
        For x As Integer = 1 To Me.num
            Me.controllers(x).Hide()
        Next
    End Sub

    Public Event valueChanged(ByVal i As Integer, ByVal j As Integer)

End Class
