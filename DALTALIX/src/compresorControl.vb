' Builds a compressor settings panel on a parent container: five numeric boxes (threshold, ratio,
' attack, release, soft knee), a bypass button, a title, name and unit labels, and a sunken frame
' behind them. The current values live in Double fields that mirror the boxes. User edits reach
' the fields through the ValueChanged handlers, which then raise parameterChanged(index, code)
' with codes 1 to 6 in the order threshold, ratio, attack, release, soft knee, bypass. The host
' reads and writes values through the typed getters and setters, or through getParam and setParam
' by name or by the same code. The controls must exist before any setter runs, because every
' setter writes to its box.
Imports System.Drawing
Public Class compresorControl

    ''' <summary>
    ''' Container that every widget is attached to. It is typed Object, so it is converted when
    ''' assigned to each widget's Parent.
    ''' </summary>
    Private par As Object

    ''' <summary>
    ''' Anchor point for the whole panel. Every widget is placed at a fixed offset from it, and the
    ''' frame starts 22 pixels to its left.
    ''' </summary>
    Dim x_Pos As Integer
    Dim y_Pos As Integer

    ''' <summary>
    ''' Sent as the first argument of every parameterChanged event, so a host listening to several
    ''' panels can tell which one changed.
    ''' </summary>
    Dim index As Integer
    Dim name As String

    ''' <summary>
    ''' These fields, not the boxes, are what the getters return. The setters clamp values to each
    ''' box's range before storing them.
    ''' </summary>
    Dim thres As Double
    Dim ratio As Double
    Dim attack As Double
    Dim release As Double
    Dim softKnee As Double

    ''' <summary>
    ''' Bypass state as a Boolean. getParam and setParam expose it as 1 or 0.
    ''' </summary>
    Dim bypass As Boolean

    Dim signal As String

    Private thresControl As NumericUpDown
    Private ratioControl As NumericUpDown
    Private attackControl As NumericUpDown
    Private releaseControl As NumericUpDown
    Private softKneeControl As NumericUpDown
    Private bypassControl As activeButton

    Private box As PictureBox

    ''' <summary>
    ''' Declared with bounds 0 to 5, but only indices 1 to 5 are filled, so each label index matches
    ''' its parameter code.
    ''' </summary>
    Private labels(5) As Label
    Private labelsUnits(5) As Label

    Private titleLabel As Label

    ''' <summary>
    ''' The defaults apply when the host omits trailing arguments. For example, New(0, x, y, form)
    ''' gives threshold 0, ratio 2, attack 10, release 100, soft knee 6 and bypass off.
    ''' </summary>
    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object, Optional ByVal _threshold As Double = 0, Optional ByVal _ratio As Double = 2, Optional ByVal _attack As Double = 10, Optional ByVal _release As Double = 100, Optional ByVal _softKnee As Double = 6, Optional ByVal _bypass As Boolean = False)


        ' Any statement that raises an error is skipped and the next one runs, so construction
        ' continues past a failing step.
        On Error Resume Next

        index = _index
        x_Pos = _x_Pos
        y_Pos = _y_Pos

        par = _parent

        thres = _threshold
        ratio = _ratio
        attack = _attack
        release = _release
        softKnee = _softKnee

        bypass = _bypass

        ' The fields already hold the raw arguments at this point. The setters below clamp them
        ' and write them back. For example, a _ratio of 0 ends up as 1 in both the field and the
        ' box.
        createControls()
        createLabels()
        createBox()
        ' The boxes start at their Minimum; the setters put the initial values in them.
        setThreshold(thres)
        setRatio(ratio)
        setAttack(attack)
        setRelease(release)
        setSoftKnee(softKnee)


    End Sub
    ''' <summary>
    ''' The boxes start disabled in createControls, so the host must call this with True before the
    ''' user can edit anything. Labels, frame and title are not affected.
    ''' </summary>
    Public Sub EnableCompresorControl(ByVal Enable As Boolean)
        Me.thresControl.Enabled = Enable
        Me.ratioControl.Enabled = Enable
        Me.attackControl.Enabled = Enable
        Me.releaseControl.Enabled = Enable
        Me.softKneeControl.Enabled = Enable
        Me.bypassControl.EnableActiveButton(Enable)

    End Sub

    Private Sub createControls()

        On Error Resume Next

        'inicializacion del control de threshold
        thresControl = New NumericUpDown
        ' Boxes sit at x+50, one row every 40 pixels from y+95 down to y+255. Each box is 5 pixels
        ' below its row's labels; for attack, the box is at y+175 and its labels at y+170.
        thresControl.SetBounds(x_Pos + 50, y_Pos + 95, 65, 20)
        ' Whole-dB steps from -100 to 23; setThreshold clamps to the same limits.
        thresControl.Maximum = 23
        thresControl.Minimum = -100
        thresControl.TextAlign = HorizontalAlignment.Center
        thresControl.DecimalPlaces = 0
        thresControl.Increment = 1
        thresControl.Parent = par
        AddHandler thresControl.ValueChanged, AddressOf thresChanged
        ' Left disabled until EnableCompresorControl(True) is called.
        thresControl.Enabled = False

        'inicializacion del control de ratio
        ratioControl = New NumericUpDown
        ratioControl.SetBounds(x_Pos + 50, y_Pos + 135, 65, 20)
        ratioControl.Maximum = 100
        ratioControl.Minimum = 1
        ratioControl.TextAlign = HorizontalAlignment.Center
        ratioControl.DecimalPlaces = 0
        ratioControl.Increment = 1
        ratioControl.Parent = par
        AddHandler ratioControl.ValueChanged, AddressOf ratioChanged
        ratioControl.Enabled = False

        'inicializacion del control de attack
        attackControl = New NumericUpDown
        attackControl.SetBounds(x_Pos + 50, y_Pos + 175, 65, 20)
        attackControl.Maximum = 1000
        attackControl.Minimum = 1
        attackControl.TextAlign = HorizontalAlignment.Center
        attackControl.DecimalPlaces = 0
        attackControl.Increment = 1
        attackControl.Parent = par
        AddHandler attackControl.ValueChanged, AddressOf attackChanged
        attackControl.Enabled = False

        'inicializacion del control de release
        releaseControl = New NumericUpDown
        releaseControl.SetBounds(x_Pos + 50, y_Pos + 215, 65, 20)
        releaseControl.Maximum = 30000
        releaseControl.Minimum = 10
        releaseControl.TextAlign = HorizontalAlignment.Center
        releaseControl.DecimalPlaces = 0
        releaseControl.Increment = 1
        releaseControl.Parent = par
        AddHandler releaseControl.ValueChanged, AddressOf releaseChanged
        releaseControl.Enabled = False

        'inicializacion del control de softKnee
        softKneeControl = New NumericUpDown
        softKneeControl.SetBounds(x_Pos + 50, y_Pos + 255, 65, 20)
        softKneeControl.Maximum = 24
        softKneeControl.Minimum = 0
        softKneeControl.TextAlign = HorizontalAlignment.Center
        softKneeControl.DecimalPlaces = 0
        softKneeControl.Increment = 1
        softKneeControl.Parent = par
        AddHandler softKneeControl.ValueChanged, AddressOf softKneeChanged
        softKneeControl.Enabled = False

        'inicializacion del control de bypass
        bypassControl = New activeButton(1, x_Pos + 25, y_Pos + 55, par, 80, 30, bypass, True)
        bypassControl.setName("Bypass")
        bypassControl.bringToFront()
        ' The clicked event passes an Integer, which bypassClicked ignores.
        AddHandler bypassControl.clicked, AddressOf bypassClicked
        bypassControl.disable()

    End Sub
    'Generador de labels para cada control
    Public Sub createLabels()

        On Error Resume Next

        Dim i As Integer


        'inicializamos el label de titulo
        titleLabel = New Label
        ' The title spans 130 by 40 pixels at the top of the frame, above the bypass button at
        ' y+55.
        titleLabel.SetBounds(x_Pos + 5, y_Pos + 5, 130, 40)
        titleLabel.Text = "Compresor"
        Dim font1 As New Drawing.Font("Times New Roman", 12, FontStyle.Bold, GraphicsUnit.Point)
        titleLabel.Font = font1
        titleLabel.TextAlign = ContentAlignment.MiddleCenter
        titleLabel.Parent = par
        titleLabel.BringToFront()

        'inicializamos todos los labels que hay al lado de cada control
        For i = 1 To 5

            ' For row i, the name label sits at x-15 and the unit label at x+117, both at
            ' y+90+(i-1)*40. Row 1 is at y+90 and row 5 at y+250.
            labels(i) = New Label
            labels(i).SetBounds(x_Pos - 15, y_Pos + (i - 1) * 40 + 90, 55, 30)
            labels(i).Parent = par
            labels(i).TextAlign = ContentAlignment.MiddleCenter
            labels(i).Show()
            labels(i).BringToFront()

            labelsUnits(i) = New Label
            labelsUnits(i).SetBounds(x_Pos + 110 + 7, y_Pos + (i - 1) * 40 + 90, 20, 30)
            labelsUnits(i).Parent = par
            labelsUnits(i).TextAlign = ContentAlignment.MiddleCenter
            labelsUnits(i).Show()
            labelsUnits(i).BringToFront()


        Next

        'ponemos los textos de los labels
        labels(1).Text = "Threshold"
        labels(2).Text = "Ratio"
        labels(3).Text = "Attack"
        labels(4).Text = "Release"
        labels(5).Text = "Soft Knee"

        labelsUnits(1).Text = "dB"
        ' Ratio has no unit, so its unit label stays blank while still taking its slot.
        labelsUnits(2).Text = ""
        labelsUnits(3).Text = "ms"
        labelsUnits(4).Text = "ms"
        labelsUnits(5).Text = "dB"


    End Sub
    'inicialización de la caja donde se meten el titulo y los controles
    Private Sub createBox()

        On Error Resume Next
        box = New PictureBox
        ' The frame runs from x-22 to x+143 and is 285 pixels tall, so it encloses the name labels
        ' from x-15 and the unit labels up to x+137. It is created last, so SendToBack is needed
        ' to keep it behind everything else.
        box.SetBounds(x_Pos - 22, y_Pos, 165, 285)
        box.Parent = par
        box.BorderStyle = BorderStyle.Fixed3D
        box.SendToBack()

    End Sub
    'Procedimientos que gestinan los eventos de cambio de algún parámetro provocado por el usuario
    Private Sub thresChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        ' This fires only when the box differs from the field. The setters write the field first,
        ' so a change made in code is not reported back; only a user edit raises code 1.
        If thres <> Convert.ToDouble(thresControl.Value) Then
            thres = Convert.ToDouble(thresControl.Value)
            RaiseEvent parameterChanged(index, 1)
        End If

    End Sub
    Private Sub ratioChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        ' Same guard as the threshold handler; raises code 2.
        If ratio <> Convert.ToDouble(ratioControl.Value) Then
            ratio = Convert.ToDouble(ratioControl.Value)
            RaiseEvent parameterChanged(index, 2)
        End If

    End Sub
    Private Sub attackChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        ' Same guard; raises code 3.
        If attack <> Convert.ToDouble(attackControl.Value) Then
            attack = Convert.ToDouble(attackControl.Value)
            RaiseEvent parameterChanged(index, 3)
        End If

    End Sub
    Private Sub releaseChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        ' Same guard; raises code 4.
        If release <> Convert.ToDouble(releaseControl.Value) Then
            release = Convert.ToDouble(releaseControl.Value)
            RaiseEvent parameterChanged(index, 4)
        End If

    End Sub
    Private Sub softKneeChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        ' Same guard; raises code 5.
        If softKnee <> Convert.ToDouble(softKneeControl.Value) Then
            softKnee = Convert.ToDouble(softKneeControl.Value)
            RaiseEvent parameterChanged(index, 5)
        End If

    End Sub
    Private Sub bypassClicked(ByVal i As Integer)

        On Error Resume Next

        ' The field is flipped instead of being read from the button, then code 6 is raised.
        ' setBypass sets the state without raising any event.
        bypass = Not bypass
        RaiseEvent parameterChanged(index, 6)

    End Sub
    'Métodos que retornan valores 
    Public Function getThreshold() As Double

        On Error Resume Next

        ' Assigning to the function name sets the return value. The field is returned as-is,
        ' already clamped by its setter.
        getThreshold = thres

    End Function
    Public Function getRatio() As Double

        On Error Resume Next

        getRatio = ratio

    End Function
    Public Function getAttack() As Double

        On Error Resume Next

        getAttack = attack

    End Function
    Public Function getRelease() As Double

        On Error Resume Next

        getRelease = release

    End Function
    Public Function getSoftKnee() As Double

        On Error Resume Next

        getSoftKnee = softKnee

    End Function
    ''' <summary>
    ''' The names are case-sensitive and must match exactly, for example "softKnee" with a capital
    ''' K. An unknown name matches no case and returns 0, the default Double.
    ''' </summary>
    Public Function getParam(ByVal param As String) As Double

        On Error Resume Next

        Select Case param


            Case "threshold"
                getParam = getThreshold()
                Exit Function

            Case "ratio"
                getParam = getRatio()
                Exit Function

            Case "attack"
                getParam = attack
                Exit Function

            Case "release"
                getParam = release
                Exit Function

            Case "softKnee"
                getParam = softKnee
                Exit Function

            Case "bypass"
                If bypass = True Then
                    getParam = 1
                    Exit Function
                Else
                    getParam = 0
                End If


        End Select

    End Function
    ''' <summary>
    ''' Uses the same codes that parameterChanged reports. Any code outside 1 to 6 returns 0.
    ''' </summary>
    Public Function getParam(ByVal param As Integer) As Double

        On Error Resume Next

        Select Case param

            'seleccionamos el parametro a retornar
            Case 1
                getParam = getThreshold()
                Exit Function

            Case 2
                getParam = getRatio()
                Exit Function

            Case 3
                getParam = attack
                Exit Function

            Case 4
                getParam = release
                Exit Function

            Case 5
                getParam = softKnee
                Exit Function

            Case 6
                If bypass = True Then
                    getParam = 1
                    Exit Function
                Else
                    getParam = 0
                End If


        End Select

    End Function
    'Procedimientos que actualizan el estado de los controles
    Public Sub setThreshold(ByVal val As Double)

        On Error Resume Next

        ' Clamped to the box's -100..23, like the setters below. The field must be written before
        ' the box. The box's ValueChanged handler then sees no difference and does not report the
        ' change back to the host.
        If val < -100 Then val = -100
        If val > 23 Then val = 23
        thres = val
        thresControl.Value = thres

    End Sub
    Public Sub setRatio(ByVal val As Double)

        On Error Resume Next

        ' Ratio stays between 1 and 100, matching its box; for example, 0.5 is stored as 1.
        If val < 1 Then val = 1
        If val > 100 Then val = 100

        ratio = val
        ratioControl.Value = ratio

    End Sub
    Public Sub setAttack(ByVal val As Double)

        On Error Resume Next

        ' Attack stays between 1 and 1000 ms.
        If val < 1 Then val = 1
        If val > 1000 Then val = 1000
        attack = val
        attackControl.Value = attack

    End Sub
    Public Sub setRelease(ByVal val As Double)

        On Error Resume Next

        ' Release stays between 10 and 30000 ms; for example, 50000 is stored as 30000.
        If val < 10 Then val = 10
        If val > 30000 Then val = 30000
        release = val
        releaseControl.Value = release


    End Sub
    Public Sub setSoftKnee(ByVal val As Double)

        On Error Resume Next

        ' Same clamp as the soft knee box range, 0..24 dB.
        If val < 0 Then val = 0
        If val > 24 Then val = 24
        softKnee = val
        softKneeControl.Value = softKnee


    End Sub
    Public Sub setBypass(ByVal val As Boolean)

        On Error Resume Next

        ' No clamping is needed for a Boolean. The button shows the state through enable() for
        ' True and disable() for False.
        bypass = val
        If val = True Then
            bypassControl.enable()
        Else
            bypassControl.disable()
        End If

    End Sub
    Public Sub setParam(ByVal param As String, ByVal val As Double)

        On Error Resume Next


        ' An unknown name falls through every case and changes nothing.
        Select Case param

            Case "threshold"
                setThreshold(val)
                Exit Sub


            Case "ratio"
                setRatio(val)
                Exit Sub


            Case "attack"
                setAttack(val)
                Exit Sub


            Case "release"
                setRelease(val)
                Exit Sub


            Case "softKnee"
                setSoftKnee(val)
                Exit Sub


            Case "bypass"
                ' Any nonzero value turns bypass on; for example, 0.5 gives True.
                If val <> 0 Then
                    setBypass(True)
                Else
                    setBypass(False)
                End If


        End Select

    End Sub
    Public Sub setParam(ByVal param As Integer, ByVal val As Double)

        On Error Resume Next

        ' Codes match the ones parameterChanged reports. Any code outside 1 to 6 is ignored.
        Select Case param

            'seleccionamos el parametro a setear
            Case 1
                setThreshold(val)
                Exit Sub

            Case 2
                setRatio(val)
                Exit Sub

            Case 3
                setAttack(val)
                Exit Sub

            Case 4
                setRelease(val)
                Exit Sub

            Case 5
                setSoftKnee(val)
                Exit Sub

            Case 6
                If val <> 0 Then
                    setBypass(True)
                Else
                    setBypass(False)
                End If

        End Select

    End Sub
    'Procedimientos para hacer visible o invisible todo el control
    Public Sub show()

        On Error Resume Next

        ' Changes every widget the panel created, including the frame and title. The loop covers
        ' labels 1 to 5, the only ones that exist.
        thresControl.Visible = True
        ratioControl.Visible = True
        attackControl.Visible = True
        releaseControl.Visible = True
        softKneeControl.Visible = True
        box.Visible = True
        titleLabel.Visible = True

        Dim i As Integer

        For i = 1 To 5
            labels(i).Visible = True
            labelsUnits(i).Visible = True
        Next

        bypassControl.show()
    End Sub

    Public Sub hide()

        On Error Resume Next

        ' Mirrors show(), so the whole panel disappears together and its layout is kept for the
        ' next show().
        thresControl.Visible = False
        ratioControl.Visible = False
        attackControl.Visible = False
        releaseControl.Visible = False
        softKneeControl.Visible = False
        box.Visible = False
        titleLabel.Visible = False

        Dim i As Integer

        For i = 1 To 5
            labels(i).Visible = False
            labelsUnits(i).Visible = False
        Next

        bypassControl.hide()
    End Sub
    'Definición de los eventos que pueden lanzarse
    Public Event parameterChanged(ByVal index As Integer, ByVal param As Integer)

End Class
