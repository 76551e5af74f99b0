' Lays out a row of 1 to 16 per-channel tono controls, a master gain slider with a mute button
' beside them, and a frequency box with its labels, all on one parent. Child events are re-raised
' as paramChanged with this group's index added, while the master slider, the mute button and the
' frequency box raise masterParamChanged with the codes 1, 2 and 3. Nearly every routine runs
' under On Error Resume Next, so a step that raises an error is skipped and the next one still
' runs. The constructor builds the channel controls, then the master, then the frequency box, and
' only then shows or hides them, because show and hide touch all three.
Option Explicit On
Imports System.ComponentModel.EventDescriptor
Imports System.Windows.Forms

Public Class generalTonoControl
    Dim num As Integer
    Dim slHeight, slWidth As Integer
    Dim x_Pos, y_Pos As Integer
    Dim par As Object
    Dim distance, distance2, distance3 As Integer
    ''' <summary>
    ''' max and min are Integer, so the Double arguments are rounded when stored; the three step
    ''' counts below are also Integer fields filled from Double values.
    ''' </summary>
    Dim max, min As Integer
    Dim btHeight As Integer
    Dim smallStepPieces As Integer
    Dim mediumStepPieces As Integer
    Dim largeStepPieces As Integer
    Dim name As String
    Dim index As Integer
    Dim visible As Boolean
    Dim freq As Double

    Dim tonoControls(16) As tonoControl
    Dim masterControl As NewController
    Dim masterMute As activeButton
    Dim masterLabel As Label
    Dim freqLabel As Label
    Dim freqUnitsLabel As Label
    Dim freqControl As NumericUpDown

    Public Sub New(ByVal _index As Integer, ByVal _numInputs As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object,
                   Optional ByVal _min As Double = -100, Optional ByVal _max As Double = 0,
                   Optional ByVal _distance As Integer = 5, Optional ByVal _distance2 As Integer = 10,
                   Optional ByVal _distance3 As Integer = 50,
                   Optional ByVal _slHeight As Integer = 100, Optional ByVal _slWidth As Integer = 35,
                   Optional ByVal _btHeight As Integer = 25,
                   Optional ByVal _smallStepPieces As Double = 1120,
                   Optional ByVal _mediumStepPieces As Double = 10,
                   Optional ByVal _largeStepPieces As Double = 28,
                   Optional ByVal _name As String = "Tono Controller",
                   Optional ByVal _visible As Boolean = True)
        On Error Resume Next
        num = _numInputs
        index = _index
        If num > 16 Or num <= 0 Then
            Dim err As New ArgumentException("Number of tono Controllers must be between 1 and 16")
            ' Error trapping is switched off just before the throw, because under Resume Next the
            ' exception would be swallowed and construction would carry on with the bad count.
            On Error GoTo 0
            Throw err
        ElseIf num < 16 Then
            For i As Integer = num + 1 To 16
                tonoControls(i) = Nothing
            Next
        End If

        max = _max
        min = _min
        slHeight = _slHeight
        slWidth = _slWidth
        btHeight = _btHeight
        smallStepPieces = _smallStepPieces
        mediumStepPieces = _mediumStepPieces
        largeStepPieces = _largeStepPieces
        x_Pos = _x
        y_Pos = _y
        par = _parent
        distance = _distance
        distance2 = _distance2
        distance3 = _distance3
        visible = _visible
        name = _name
        createTonoControls()
        createMasterControl()
        createFreqControl()
        If visible Then
            show()
        Else
            hide()
        End If

    End Sub

    Public Sub EnableGeneralTonoControl(ByVal Enable As Boolean)
        On Error Resume Next
        For i As Integer = 1 To num
            tonoControls(i).EnableTonoControl(Enable)
        Next
        masterControl.Enabled = Enable
        masterMute.EnableActiveButton(Enable)
        freqControl.Enabled = Enable
    End Sub

    Private Sub createTonoControls()
        On Error Resume Next
        For i As Integer = 1 To num
            ' Channel i starts (i − 1) × (slWidth + distance) to the right of x_Pos; with the
            ' defaults that is 35 + 5 = 40 per channel, so channel 3 starts at x_Pos + 80. Every
            ' channel sits 40 below y_Pos.
            tonoControls(i) = New tonoControl(
                i, x_Pos + (slWidth + distance) * (i - 1),
                y_Pos + 40, par, min, max, distance, 130,
                slWidth, btHeight, smallStepPieces,
                mediumStepPieces, largeStepPieces,
                "Tono Controller", True)
            AddHandler tonoControls(i).paramChanged, AddressOf tonoChangeHandler
        Next
    End Sub


    Private Sub createMasterControl()
        On Error Resume Next
        masterControl = New NewController
        masterControl.Parent = par
        ' Placed half a column past the last channel. With the defaults and 8 channels, 40 * 8.5 =
        ' 340, giving x_Pos + 340, past the eighth channel column at x_Pos + 280.
        masterControl.SetBounds(x_Pos + (slWidth + distance) * (num + 0.5),
                                y_Pos + 70, 65, 250)
        ' The master slider always runs from -100 to 20, while the channels use the min and max
        ' passed to the constructor.
        masterControl.MaxValue = 20
        masterControl.MinValue = -100
        masterControl.ShowValue = NewController.chooseText.Up
        masterControl.BorderWidth = 3
        masterControl.TickFrequency = 10
        masterControl.scrollHeight = 55
        masterControl.skeletonWidth = 10
        masterControl.Margin = New Padding(5)
        masterControl.PointZero = True
        masterControl.BackColor = Color.Black
        masterControl.TickColor = Color.White
        masterControl.skeletonColor = Color.DarkGray
        masterControl.SkeletonColorGraduation = True
        masterControl.scrollColor = Color.DarkGoldenrod
        masterControl.ScrollColorGraduation = True
        ' par is typed Object, so backColor is looked up at run time; a parent without that member
        ' raises an error that Resume Next skips.
        masterControl.TextBox.BackColor = par.backColor
        masterControl.zeroColor = Color.Red

        ' The mute button shares the master slider's x position and its width of 65, and sits 30
        ' above it (y_Pos + 40 against y_Pos + 70).
        masterMute = New activeButton(1, x_Pos + (slWidth + distance) * (num + 0.5), y_Pos + 40,
                                      par, 65, 20, False, True)
        masterMute.setName("M")

        AddHandler masterControl.ValueChanged, AddressOf masterGainChanged
        AddHandler masterMute.clicked, AddressOf masterMuteChanged
    End Sub

    Private Sub createFreqControl()
        On Error Resume Next
        freqControl = New NumericUpDown
        ' The box sits on the y_Pos row at x_Pos + 250, between its label at x_Pos + 180 and the
        ' units label at x_Pos + 300, and the channel row starts 40 lower.
        freqControl.SetBounds(x_Pos + 250, y_Pos, 50, 20)
        freqControl.Maximum = 20000
        freqControl.Minimum = 20
        freqControl.TextAlign = HorizontalAlignment.Center
        freqControl.DecimalPlaces = 0
        freqControl.Increment = 1
        freqControl.Parent = par
        AddHandler freqControl.ValueChanged, AddressOf freqChanged
        freqLabel = New Label
        freqLabel.SetBounds(x_Pos + 180, y_Pos + 3, 70, 20)
        freqLabel.Text = "Frecuencia"
        Dim ansiFont As New Font("Times New roman", 11, FontStyle.Bold, GraphicsUnit.Point)
        freqLabel.Parent = par
        freqUnitsLabel = New Label
        freqUnitsLabel.SetBounds(x_Pos + 300, y_Pos + 3, 80, 20)
        freqUnitsLabel.Text = "Hz"
        freqUnitsLabel.Parent = par
    End Sub

    Private Sub freqChanged(sender As Object, e As EventArgs)
        On Error Resume Next
        ' Comparing against the cached freq means that setting the box to the value it already
        ' holds raises no event.
        If freq <> freqControl.Value Then
            freq = freqControl.Value
            ' The step grows with the value: at 3000 Hz one click moves 100 Hz, and at 20 Hz it
            ' moves about 0.67, which the box shows rounded because DecimalPlaces is 0.
            freqControl.Increment = freq / 30
            RaiseEvent masterParamChanged(index, 3)
        End If
    End Sub

    Private Sub tonoChangeHandler(ByVal tono As Integer, ByVal param As Integer)
        On Error Resume Next
        RaiseEvent paramChanged(index, tono, param)
    End Sub

    Private Sub masterGainChanged()
        On Error Resume Next
        RaiseEvent masterParamChanged(index, 1)
    End Sub

    Private Sub masterMuteChanged()
        On Error Resume Next
        RaiseEvent masterParamChanged(index, 2)
    End Sub

    Public Function getTonoControl(ByVal i As Integer) As tonoControl
        On Error Resume Next
        ' There is no range check; 0 or a number above num gives Nothing, and under Resume Next an
        ' index outside 0 to 16 also returns Nothing instead of throwing.
        Return tonoControls(i)
    End Function

    Public Function getMasterControl() As NewController
        On Error Resume Next
        Return masterControl
    End Function


    Public Function getMasterMute() As Boolean
        On Error Resume Next
        Return masterMute.isEnabled()
    End Function


    Public Sub setMasterMute(ByVal val As Boolean)
        On Error Resume Next
        If val Then
            masterMute.enable()
        Else
            masterMute.disable()
        End If

    End Sub

    Public Function getFreq() As Double
        On Error Resume Next
        Return freqControl.Value
    End Function
    Public Sub setFreq(ByVal freq As Double)
        On Error Resume Next
        ' The value is clamped first because NumericUpDown.Value throws when set outside its
        ' Minimum and Maximum, here 20 and 20000.
        If freq < 20 Then
            freq = 20
        ElseIf freq > 20000 Then
            freq = 20000
        End If
        ' The parameter freq hides the field of the same name, so the cached field still holds the
        ' old value. When the new value differs from the current one, ValueChanged fires, and
        ' freqChanged sees the difference, updates the cache and raises masterParamChanged(index,
        ' 3).
        freqControl.Value = freq
        ' Repeats the step rule from freqChanged, so the step also follows the value when
        ' ValueChanged does not fire.
        freqControl.Increment = freq / 30
    End Sub

    Public Sub show()
        On Error Resume Next

        For i As Integer = 1 To num
            tonoControls(i).show()
        Next
        masterControl.Show()
        masterMute.show()

        freqControl.Visible = True
        freqLabel.Visible = True
        freqUnitsLabel.Visible = True
    End Sub
    Public Sub hide()
        On Error Resume Next

        For i As Integer = 1 To num
            tonoControls(i).hide()
        Next
        masterControl.Hide()
        masterMute.hide()

        freqControl.Visible = False
        freqLabel.Visible = False
        freqUnitsLabel.Visible = False
    End Sub

    Public Event paramChanged(ByVal index As Integer, ByVal canal As Integer, ByVal param As Integer)
    Public Event masterParamChanged(ByVal index As Integer, ByVal param As Integer)
End Class
