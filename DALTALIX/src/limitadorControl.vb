''' <summary>
''' Panel of five limiter settings plus a bypass button. getParam, setParam and parameterChanged use
''' these parameter codes: 1 threshold, 2 ratio, 3 attack, 4 release, 5 soft knee, 6 bypass.
''' </summary>
Public Class limitadorControl

    ''' <summary>
    ''' The object every control, label and the frame is parented to; all positions below are
    ''' offsets from x_Pos and y_Pos inside it.
    ''' </summary>
    Private par As Object
    Private x_Pos As Integer 'x position of the control
    Private y_Pos As Integer 'y position of the control
    ''' <summary>
    ''' Passed back as the first argument of parameterChanged, so a listener handling several of
    ''' these panels can tell which one changed.
    ''' </summary>
    Private index As Integer
    Private name As String
    ''' <summary>
    ''' These five fields hold the stored settings. The getters read them rather than the controls,
    ''' and the ValueChanged handlers compare against them to decide whether a change came from the
    ''' user.
    ''' </summary>
    Private thres As Double
    Private ratio As Double
    Private attack As Double
    Private release As Double
    Private softKnee As Double
    ''' <summary>
    ''' Kept in step only by bypassClicked, which flips it, and setBypass, which overwrites it;
    ''' getParam reports it as 1 or 0.
    ''' </summary>
    Private bypass As Boolean

    Private signal As String

    Private thresControl As NumericUpDown
    Private ratioControl As NumericUpDown
    Private attackControl As NumericUpDown
    Private releaseControl As NumericUpDown
    Private softKneeControl As NumericUpDown
    Private bypassControl As activeButton

    Private box As PictureBox

    ''' <summary>
    ''' Both arrays are used from index 1 to 5 in the order threshold, ratio, attack, release and
    ''' soft knee, matching parameter codes 1 to 5; index 0 stays empty.
    ''' </summary>
    Private labels(5) As Label
    Private labelsUnits(5) As Label
    Private titleLabel As Label

    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object, Optional ByVal _threshold As Double = 0.0, Optional ByVal _ratio As Double = 2.0, Optional ByVal _attack As Double = 10, Optional ByVal _release As Double = 100, Optional ByVal _softKnee As Double = 6, Optional ByVal _bypass As Boolean = False)

        ' A failing step does not stop construction; the later lines still run.
        On Error Resume Next

        index = _index

        x_Pos = _x_Pos
        y_Pos = _y_Pos

        par = _parent

        ' The fields are filled before createControls because the bypass button is built from the
        ' bypass field, so its starting state comes from _bypass. Until the setters run below, an
        ' out-of-range argument sits in its field unclamped.
        thres = _threshold
        ratio = _ratio
        attack = _attack
        release = _release
        softKnee = _softKnee
        bypass = _bypass

        ' The box is made last and sent to the back, so it frames the controls and labels made
        ' before it.
        createControls()
        createLabels()
        createBox()
        ' The boxes start at their Minimum; the setters put the initial values in them.
        setThreshold(thres)
        ' Each setter stores its clamped value before writing the control, so no parameterChanged
        ' is raised during construction, even when an argument such as a ratio of 150 is clamped
        ' to 100.
        setRatio(ratio)
        setAttack(attack)
        setRelease(release)
        setSoftKnee(softKnee)

    End Sub

    ''' <summary>
    ''' Switches user input on or off for all five number boxes and the bypass button together,
    ''' leaving the stored values and visibility untouched.
    ''' </summary>
    Sub EnableLimitadorControl(ByVal Enable As Boolean)

        On Error Resume Next
        thresControl.Enabled = Enable
        ratioControl.Enabled = Enable
        attackControl.Enabled = Enable
        releaseControl.Enabled = Enable
        softKneeControl.Enabled = Enable
        bypassControl.EnableActiveButton(Enable)

    End Sub

    Private Sub createControls()

        On Error Resume Next

        ' Ranges are threshold -100 to 23 dB, ratio 1 to 100, attack 1 to 1000 ms, release 10 to
        ' 30000 ms and soft knee 0 to 24 dB, all in whole steps. Every control starts disabled
        ' until EnableLimitadorControl(True).
        thresControl = New NumericUpDown
        ' The number boxes share x_Pos + 50 and sit 40 px apart, so box i starts at y_Pos + 55 +
        ' 40 * i, which is 95 for threshold and 255 for soft knee.
        thresControl.SetBounds(x_Pos + 50, y_Pos + 95, 65, 20)
        thresControl.Maximum = 23
        thresControl.Minimum = -100
        thresControl.TextAlign = HorizontalAlignment.Center
        thresControl.DecimalPlaces = 0
        thresControl.Increment = 1
        thresControl.Parent = par
        AddHandler thresControl.ValueChanged, AddressOf Me.thresChanged
        thresControl.Enabled = False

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


        ' Placed from y_Pos + 55 to y_Pos + 85, between the title label, which ends at y_Pos + 45,
        ' and the first setting row at y_Pos + 90.
        bypassControl = New activeButton(1, x_Pos + 25, y_Pos + 55, par, 80, 30, bypass, True)
        bypassControl.setName("Bypass")
        bypassControl.bringToFront()
        ' The clicked event passes an integer that bypassClicked does not use.
        AddHandler bypassControl.clicked, AddressOf bypassClicked
        bypassControl.disable()

    End Sub

    Sub createLabels()

        On Error Resume Next

        titleLabel = New Label
        ' The title spans x_Pos + 5 to x_Pos + 135 across the top 40 px, above the bypass button.
        titleLabel.SetBounds(x_Pos + 5, y_Pos + 5, 130, 40)
        titleLabel.Text = "Limitador"
        Dim myFont As New Font("Times New Roman", 12, FontStyle.Bold, GraphicsUnit.Point)
        titleLabel.Font = myFont
        titleLabel.TextAlign = ContentAlignment.MiddleCenter
        titleLabel.Parent = par
        titleLabel.BringToFront()

        For i As Integer = 1 To 5

            labels(i) = New Label
            ' Rows are 40 px apart from y_Pos + 90 and 30 px tall. This puts each label's middle,
            ' for example y_Pos + 105, level with the middle of its 20 px control at y_Pos + 95.
            labels(i).SetBounds(x_Pos - 15, y_Pos + (i - 1) * 40 + 90, 55, 30)
            labels(i).Parent = par
            labels(i).TextAlign = ContentAlignment.MiddleCenter
            labels(i).Show()
            labels(i).BringToFront()

            labelsUnits(i) = New Label
            ' Unit labels start at x_Pos + 117, just past the number boxes, which end at x_Pos +
            ' 115.
            labelsUnits(i).SetBounds(x_Pos + 110 + 7, y_Pos + (i - 1) * 40 + 90, 20, 30)
            labelsUnits(i).Parent = par
            labelsUnits(i).TextAlign = ContentAlignment.MiddleCenter
            labelsUnits(i).Show()
            labelsUnits(i).BringToFront()

        Next

        labels(1).Text = "Threshold"
        labels(2).Text = "Ratio"
        labels(3).Text = "Attack"
        labels(4).Text = "Release"
        labels(5).Text = "Soft Knee"

        labelsUnits(1).Text = "dB"
        ' Ratio has no unit.
        labelsUnits(2).Text = ""
        labelsUnits(3).Text = "ms"
        labelsUnits(4).Text = "ms"
        labelsUnits(5).Text = "dB"

    End Sub

    Private Sub createBox()

        On Error Resume Next

        box = New PictureBox
        ' Starts 22 px left of x_Pos so it also covers the labels that begin at x_Pos - 15. At 285
        ' px tall it reaches past the soft knee control, which ends at y_Pos + 275.
        box.SetBounds(x_Pos - 22, y_Pos, 165, 285)
        ' At 165 px wide the frame ends at x_Pos + 143, past the unit labels, which end at x_Pos +
        ' 137.
        box.Parent = par
        box.BorderStyle = BorderStyle.Fixed3D
        ' SendToBack puts the frame behind the other controls on par, and the labels call
        ' BringToFront, so the 3D border draws around the settings rather than over them.
        box.SendToBack()

    End Sub

    Private Sub thresChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        ' Compares against the stored value. setThreshold stores the value before writing the
        ' control, so it raises no parameterChanged, and only user edits do. The other value
        ' handlers work the same way.
        If Me.thres <> Convert.ToDouble(thresControl.Value) Then
            ' Example: the user steps threshold from 0 to 1. The stored value is 0, so it becomes
            ' 1 and parameterChanged(index, 1) is raised. A later setThreshold(1) finds thres
            ' already 1 and raises nothing.
            Me.thres = Convert.ToDouble(thresControl.Value)
            RaiseEvent parameterChanged(Me.index, 1)
        End If

    End Sub

    Private Sub ratioChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        If Me.ratio <> Convert.ToDouble(ratioControl.Value) Then
            Me.ratio = Convert.ToDouble(ratioControl.Value)
            RaiseEvent parameterChanged(Me.index, 2)
        End If

    End Sub

    Private Sub attackChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        If Me.attack <> Convert.ToDouble(attackControl.Value) Then
            Me.attack = Convert.ToDouble(attackControl.Value)
            RaiseEvent parameterChanged(Me.index, 3)
        End If

    End Sub

    Private Sub releaseChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        If Me.release <> Convert.ToDouble(releaseControl.Value) Then
            Me.release = Convert.ToDouble(releaseControl.Value)
            RaiseEvent parameterChanged(Me.index, 4)
        End If

    End Sub

    Private Sub softKneeChanged(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        If Me.softKnee <> Convert.ToDouble(softKneeControl.Value) Then
            Me.softKnee = Convert.ToDouble(softKneeControl.Value)
            RaiseEvent parameterChanged(Me.index, 5)
        End If

    End Sub

    Private Sub bypassClicked(ByVal i As Integer)

        On Error Resume Next

        ' Flips the stored flag rather than reading it from the button.
        Me.bypass = Not Me.bypass
        RaiseEvent parameterChanged(Me.index, 6)

    End Sub

    ''' <summary>
    ''' Each getter returns the stored copy, which after a setter holds the clamped value, for
    ''' example 100 after setRatio(250).
    ''' </summary>
    Public Function getThreshold() As Double
        On Error Resume Next
        getThreshold = Me.thres
    End Function

    Public Function getRatio() As Double
        On Error Resume Next
        getRatio = Me.ratio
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
        getSoftKnee = Me.softKnee
    End Function

    ''' <summary>
    ''' The string keys map to the same settings as the integer codes of the other overload:
    ''' threshold 1, ratio 2, attack 3, release 4, softKnee 5 and bypass 6.
    ''' </summary>
    Public Function getParam(ByVal param As String) As Double
        On Error Resume Next

        ' Keys are case-sensitive, and an unknown key returns 0.
        Select Case param

            Case "threshold"
                getParam = Me.getThreshold()
                Exit Function

            Case "ratio"
                getParam = Me.getRatio()
                Exit Function

            Case "attack"
                getParam = attack
                Exit Function

            Case "release"
                getParam = release
                Exit Function

            Case "softKnee"
                getParam = Me.softKnee
                Exit Function

            Case "bypass"
                ' Bypass is reported as 1 or 0.
                If bypass Then
                    getParam = 1
                Else
                    getParam = 0
                End If

                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' An unknown code falls out of the Select and returns the Double default of 0, the same result
    ''' as a threshold of 0 dB or bypass off.
    ''' </summary>
    Public Function getParam(ByVal param As Integer) As Double
        On Error Resume Next

        Select Case param

            Case 1
                getParam = Me.getThreshold()
                Exit Function

            Case 2
                getParam = Me.getRatio()
                Exit Function

            Case 3
                getParam = attack
                Exit Function

            Case 4
                getParam = release
                Exit Function

            Case 5
                getParam = Me.softKnee
                Exit Function

            Case 6
                If bypass Then
                    getParam = 1
                Else
                    getParam = 0
                End If

                Exit Function
        End Select
    End Function

    Public Sub setThreshold(ByVal val As Double)

        On Error Resume Next

        ' Clamped to the control's -100..23, which rejects a Value outside it. The field is set
        ' before the control, so the ValueChanged handler finds them equal and stays silent.
        If val < -100 Then val = -100
        If val > 23 Then val = 23
        Me.thres = val
        thresControl.Value = Me.thres

    End Sub

    Public Sub setRatio(ByVal val As Double)

        On Error Resume Next

        ' Clamped to the control's Minimum and Maximum, because NumericUpDown rejects a Value
        ' outside them.
        If val < 1 Then val = 1
        If val > 100 Then val = 100

        ' Example: setRatio(0.5) stores 1 and writes 1 to the control; ratioChanged then compares
        ' 1 with 1 and stays silent.
        ratio = val
        ratioControl.Value = ratio

    End Sub

    Public Sub setAttack(ByVal val As Double)

        On Error Resume Next

        ' Same clamp, store, then write order as setRatio, with the attack range of 1 to 1000 ms.
        If val < 1 Then val = 1
        If val > 1000 Then val = 1000

        attack = val
        attackControl.Value = attack

    End Sub

    Public Sub setRelease(ByVal val As Double)

        On Error Resume Next

        ' The release range is 10 to 30000 ms, so setRelease(5) stores and shows 10.
        If val < 10 Then val = 10
        If val > 30000 Then val = 30000

        release = val
        releaseControl.Value = release

    End Sub

    Public Sub setSoftKnee(ByVal val As Double)

        On Error Resume Next

        ' Soft knee is clamped to 0 to 24 dB before it is stored, so a negative knee becomes 0.
        If val < 0 Then val = 0
        If val > 24 Then val = 24
        Me.softKnee = val
        softKneeControl.Value = Me.softKnee

    End Sub

    Public Sub setBypass(ByVal val As Boolean)

        On Error Resume Next

        ' setBypass itself raises no parameterChanged.
        Me.bypass = val

        ' The button is driven through enable or disable according to val. EnableLimitadorControl
        ' uses a different activeButton call, EnableActiveButton, for switching input on and off.
        If val Then
            Me.bypassControl.enable()
        Else
            Me.bypassControl.disable()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors getParam's string keys. Values go through the same setters, so clamping and the
    ''' silent store apply here too.
    ''' </summary>
    Public Sub setParam(ByVal param As String, ByVal val As Double)

        On Error Resume Next

        ' Unknown keys are ignored.
        Select Case param

            Case "threshold"
                Me.setThreshold(val)
                Exit Sub

            Case "ratio"
                Me.setRatio(val)
                Exit Sub

            Case "attack"
                Me.setAttack(val)
                Exit Sub

            Case "release"
                Me.setRelease((val))
                Exit Sub

            Case "softKnee"
                Me.setSoftKnee(val)
                Exit Sub

            Case "bypass"
                ' Any nonzero value turns bypass on.
                If val <> 0 Then
                    Me.setBypass(True)
                Else
                    Me.setBypass(False)
                End If
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' The integer-code version of setParam ignores codes outside 1 to 6. For code 6, a value such
    ''' as 0.5 counts as nonzero and turns bypass on.
    ''' </summary>
    Public Sub setParam(ByVal param As Integer, ByVal val As Double)

        On Error Resume Next

        Select Case param

            Case 1
                Me.setThreshold(val)
                Exit Sub

            Case 2
                Me.setRatio(val)
                Exit Sub

            Case 3
                Me.setAttack(val)
                Exit Sub

            Case 4
                Me.setRelease(val)
                Exit Sub

            Case 5
                Me.setSoftKnee(val)
                Exit Sub

            Case 6
                If val <> 0 Then
                    Me.setBypass(True)
                Else
                    Me.setBypass(False)
                End If
                Exit Sub
        End Select

    End Sub

    Public Sub show()

        On Error Resume Next

        ' Shows every part this panel created, including the frame; the bypass button is shown
        ' through its own show method, and the enabled state is left as it was.
        thresControl.Visible = True
        ratioControl.Visible = True
        attackControl.Visible = True
        releaseControl.Visible = True
        softKneeControl.Visible = True
        box.Visible = True
        titleLabel.Visible = True

        For i As Integer = 1 To 5
            labels(i).Visible = True
            labelsUnits(i).Visible = True
        Next

        bypassControl.show()

    End Sub

    Public Sub hide()

        On Error Resume Next

        ' Hides the same set that show makes visible. Values and enabled state are kept, so a
        ' later show brings the panel back as it was.
        thresControl.Visible = False
        ratioControl.Visible = False
        attackControl.Visible = False
        releaseControl.Visible = False
        softKneeControl.Visible = False
        box.Visible = False
        titleLabel.Visible = False

        For i As Integer = 1 To 5
            labels(i).Visible = False
            labelsUnits(i).Visible = False
        Next

        bypassControl.hide()

    End Sub

    ''' <summary>
    ''' index is this control's index and param is the code of the changed setting.
    ''' </summary>
    Public Event parameterChanged(ByVal index As Integer, ByVal param As Integer)

End Class
