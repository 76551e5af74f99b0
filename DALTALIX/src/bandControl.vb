''' <summary>
''' Shows one band as a NewController slider for gain and two NumericUpDown boxes for frequency and
''' bandwidth, laid over a PictureBox background on a parent. Values move both ways. The setters
''' write into the controls, and the ValueChanged handlers copy control values back into gain, freq
''' and bndw, then raise parameterChanged with the band index and the parameter name. Every setter
''' and change handler acts only while EnableBandControl is on, so EnabledBandControl(True) must be
''' called before the band responds. The bandwidth box shows bndw divided by 1000.
''' </summary>
Public Class bandControl
    'variables
    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private index As Integer
    Private name As String
    Private gain, freq, bndw As Double
    Private slHeight As Integer
    Private slWidth As Integer
    Private btHeight As Integer
    Private smallStepPieces As Integer
    Private mediumStepPieces As Integer
    Private largeStepPieces As Integer
    ''' <summary>
    ''' Protected, so subclasses can read the gain range. createControls passes these values to the
    ''' slider as MaxValue and MinValue.
    ''' </summary>
    Protected gainMin, gainMax As Double

    'controlli per i parametri
    Private gainControl As NewController 'slider
    Private freqControl, bndwControl As NumericUpDown 'textboxes
    Private labelFreq, labelBndw As Label 'Labels

    Private WithEvents background As PictureBox 'area sotto lo slider
    Private visible As Boolean
    ''' <summary>
    ''' Starts False, so both programmatic and user changes are ignored until
    ''' EnabledBandControl(True).
    ''' </summary>
    Private EnableBandControl As Boolean = False
    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_pos As Integer, ByVal _parent As Object, ByVal _initGain _
        As Double, ByVal _initFreq As Double, ByVal _initBndw As Double, ByVal _gainMin As Double, ByVal _gainMax As Double, ByVal _slHeight _
        As Integer, ByVal _slWidth As Integer, ByVal _btHeight As Integer, ByVal _smallStepPieces As Integer, ByVal _mediumStepPieces As Integer, _
        ByVal _largeStepPieces As Integer, Optional ByVal _visible As Boolean = False, Optional ByVal _name As String = "Banda")
        On Error Resume Next
        x_Pos = _x_Pos
        y_Pos = _y_pos

        par = _parent
        index = _index
        name = _name
        visible = _visible
        slHeight = _slHeight
        slWidth = _slWidth
        btHeight = _btHeight
        smallStepPieces = _smallStepPieces
        mediumStepPieces = _mediumStepPieces
        largeStepPieces = _largeStepPieces
        gainMin = _gainMin
        gainMax = _gainMax

        gain = _initGain
        freq = _initFreq
        bndw = _initBndw

        ' The setters act only while the band is enabled, so the flag is held on while the
        ' controls take the initial values; the controls themselves start disabled.
        EnableBandControl = True
        createControls()
        EnableBandControl = False

    End Sub

    ''' <summary>
    ''' Switches the gate and the three input controls together. The background stays disabled.
    ''' </summary>
    Public Sub EnabledBandControl(ByVal Enable As Boolean)
        On Error Resume Next
        EnableBandControl = Enable
        gainControl.Enabled = Enable
        freqControl.Enabled = Enable
        bndwControl.Enabled = Enable
    End Sub

    Private Sub createControls()
        On Error Resume Next
        'definisce gli slider
        gainControl = New NewController
        gainControl.Parent = par

        ' Positions are relative to (x_Pos, y_Pos): the frequency box at +1, the bandwidth box at
        ' +25 and the slider from +49. All of them sit over the background, which starts at the
        ' origin and is slHeight + 102 high.
        gainControl.SetBounds(x_Pos + 3, y_Pos + 49, slWidth + 8, 140)

        gainControl.MaxValue = gainMax
        gainControl.MinValue = gainMin
        gainControl.ShowValue = NewController.chooseText.Up
        gainControl.BorderWidth = 0
        gainControl.TickFrequency = 2
        gainControl.scrollHeight = 22
        gainControl.skeletonWidth = 6
        gainControl.Margin = New Padding(5)

        gainControl.PointZero = True
        'colore sfondo
        gainControl.BackColor = Color.Black
        'colore tacche
        gainControl.TickColor = Color.White
        gainControl.skeletonColor = Color.DarkGray
        gainControl.SkeletonColorGraduation = True
        gainControl.scrollColor = Color.DarkGoldenrod
        gainControl.ScrollColorGraduation = True
        ' par is declared as Object, so backColor is looked up at run time, and the parent must
        ' expose it.
        gainControl.TextBox.BackColor = par.backColor
        gainControl.zeroColor = Color.Red
        ' Runs while the constructor holds the gate open, so the starting gain reaches the slider.
        ' The ValueChanged handler is attached only afterwards, so this raises no
        ' parameterChanged.
        setGain(gain)
        'gain
        AddHandler gainControl.ValueChanged, AddressOf gainChanged
        gainControl.Enabled = False


        'frequenzia
        freqControl = New NumericUpDown
        freqControl.SetBounds(x_Pos + 2, y_Pos + 1, slWidth + 10, 20)
        freqControl.Maximum = 20000
        freqControl.Minimum = 20
        freqControl.TextAlign = HorizontalAlignment.Center
        freqControl.DecimalPlaces = 0
        ' Starting step only. setFreq and freqChanged replace it with freq / 30, for example 30 at
        ' 900 Hz.
        freqControl.Increment = 20
        freqControl.Parent = par
        AddHandler freqControl.ValueChanged, AddressOf freqChanged
        freqControl.Enabled = False

        'banda
        bndwControl = New NumericUpDown
        bndwControl.SetBounds(x_Pos + 2, y_Pos + 25, slWidth + 10, 20)
        bndwControl.Maximum = 4
        bndwControl.Minimum = 0
        bndwControl.TextAlign = HorizontalAlignment.Center
        bndwControl.DecimalPlaces = 3
        ' Starting step only. setBndw and bndwChanged replace it with bndw / 25000, for example
        ' 0.04 when bndw is 1000 (box 1.000).
        bndwControl.Increment = 0.001
        bndwControl.Parent = par
        ' freqChanged is already attached here, but setFreq stores freq before writing the box, so
        ' the handler finds the two equal and raises nothing. setBndw runs before its handler is
        ' attached.
        setFreq(freq)
        setBndw(bndw)
        AddHandler bndwControl.ValueChanged, AddressOf bndwChanged
        bndwControl.Enabled = False

        'definisce background
        background = New PictureBox
        background.SetBounds(x_Pos, y_Pos, slWidth + 10, slHeight + 102)
        background.Parent = par
        background.BackColor = par.BackColor
        background.SendToBack()
        background.Enabled = False

    End Sub

    ''' <summary>
    ''' Places an "Hz" label at the right end of the frequency box, in a small 7-point font.
    ''' </summary>
    Private Sub createLabels()
        On Error Resume Next

        labelFreq = New Label
        labelFreq.SetBounds(x_Pos + slWidth - 4, y_Pos + 1, 18, 20)
        labelFreq.Parent = par
        labelFreq.TextAlign = ContentAlignment.MiddleCenter
        labelFreq.Show()
        labelFreq.BringToFront()
        labelFreq.Text = "Hz"
        labelFreq.Font = New Font("Times New Roman", 7, FontStyle.Regular, GraphicsUnit.Point)
    End Sub

    ''' <summary>
    ''' The comparison keeps the slider from raising an event when it reports the value already
    ''' stored, as happens after setGain.
    ''' </summary>
    Private Sub gainChanged()
        On Error Resume Next
        If EnableBandControl Then
            If gain <> gainControl.Value Then
                gain = gainControl.Value
                RaiseEvent parameterChanged(index, "gain")
            End If
        End If
    End Sub

    Private Sub freqChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If EnableBandControl Then
            If freq <> freqControl.Value Then
                freq = freqControl.Value
                ' The step grows with the frequency, so each click moves about 3.3%. At 3000 Hz
                ' the step is 100.
                freqControl.Increment = freq / 30
                RaiseEvent parameterChanged(index, "freq")
            End If
        End If
    End Sub

    Private Sub bndwChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If EnableBandControl Then
            'la precisione dell'oggetto che contiene la banda è così imprecisa che questo if si deve capire con approssimazione al secondo decimale
            If Math.Round(bndw) <> bndwControl.Value * 1000 Then
                bndw = bndwControl.Value * 1000
                ' The step is 1/25 of the box value. At bndw 2000 (box 2.000) it is 0.08.
                bndwControl.Increment = bndw / 25000
                RaiseEvent parameterChanged(index, "bndw")
            End If
        End If
    End Sub

    ''' <summary>
    ''' No return type is declared, so the getters return Object holding the Double.
    ''' </summary>
    Public Function getGain()
        On Error Resume Next
        Return gain
    End Function

    Public Function getFreq()
        On Error Resume Next
        Return freq
    End Function

    Public Function getBndw()
        On Error Resume Next
        Return bndw
    End Function

    ''' <summary>
    ''' Returns the box's own Decimal reading, which is the stored bandwidth divided by 1000 and
    ''' kept to three decimals.
    ''' </summary>
    Public Function getBndwOct()
        On Error Resume Next
        Return bndwControl.Value
    End Function

    ''' <summary>
    ''' Index 1 is gain, 2 is freq and 3 is bndw, the same order setParam(Integer) uses.
    ''' </summary>
    Public Function getParam(ByVal i As Integer)
        On Error Resume Next
        If i = 1 Then Return gain
        If i = 2 Then Return freq
        If i = 3 Then Return bndw
        Dim e As New ArgumentException("i must be integer between 1 and 3")
        Throw e
    End Function

    Public Function getParam(ByVal param As String)
        On Error Resume Next
        If param = "gain" Then Return gain
        If param = "freq" Then Return freq
        If param = "bndw" Then Return bndw
        Dim e As New ArgumentException("Unrecognised parameter")
        Throw e
    End Function

    Public Sub setGain(ByVal _gain As Double)
        On Error Resume Next
        If EnableBandControl Then
            gain = _gain
            gainControl.Value = gain
        End If
    End Sub

    Public Sub setFreq(ByVal _freq As Double)
        On Error Resume Next
        If EnableBandControl Then
            freq = _freq
            ' Clamped to the box's 20–20000 range before writing, because NumericUpDown rejects a
            ' Value outside Minimum and Maximum.
            If freq < 20 Then freq = 20
            If freq > 20000 Then freq = 20000
            freqControl.Value = freq
            freqControl.Increment = freq / 30
        End If
    End Sub

    Public Sub setBndw(ByVal _bndw As Double)
        On Error Resume Next
        If EnableBandControl Then
            bndw = _bndw
            ' Clamped to 1–4000, which is 0.001–4.000 in the box. Int then drops fractions before
            ' dividing, so 1234.7 shows as 1.234 while bndw keeps 1234.7.
            If bndw > 4000 Then bndw = 4000
            If bndw < 1 Then bndw = 1
            bndwControl.Value = Int(bndw) / 1000
            bndwControl.Increment = bndw / 25000
        End If
    End Sub

    ''' <summary>
    ''' An index outside 1–3 changes nothing.
    ''' </summary>
    Public Sub setParam(ByVal i As Integer, ByVal val As Double)
        On Error Resume Next
        If i = 1 Then setGain(val) : Exit Sub
        If i = 2 Then setFreq(val) : Exit Sub
        If i = 3 Then setBndw(val)
    End Sub

    ''' <summary>
    ''' A name other than "gain", "freq" or "bndw" changes nothing.
    ''' </summary>
    Public Sub setParam(ByVal param As String, ByVal val As Double)
        On Error Resume Next
        If param = "gain" Then setGain(val) : Exit Sub
        If param = "freq" Then setFreq(val) : Exit Sub
        If param = "bndw" Then setBndw(val)
    End Sub

    ''' <summary>
    ''' Shows all four controls together. Unlike the setters, it is not gated by EnableBandControl.
    ''' </summary>
    Public Sub show()
        On Error Resume Next
        gainControl.Show()
        freqControl.Visible = True
        bndwControl.Visible = True
        background.Visible = True
        visible = True
    End Sub

    Public Sub hide()
        On Error Resume Next
        gainControl.Hide()
        freqControl.Visible = False
        bndwControl.Visible = False
        background.Visible = False
        visible = False
    End Sub

    Public Sub setBackColor(ByVal color As Color)
        On Error Resume Next
        ' Gated like the setters, so a color change is ignored while the band is disabled.
        If EnableBandControl Then background.BackColor = color
    End Sub

    ''' <summary>
    ''' eq carries this band's index. param is "gain", "freq" or "bndw", the same names that
    ''' getParam(String) and setParam(String) accept.
    ''' </summary>
    Public Event parameterChanged(ByVal eq As Integer, ByVal param As String)

    Public Event gotFocus(ByVal index As Integer)
    ''' <summary>
    ''' Reports focus on the background as focus on this band, identified by its index, but only
    ''' while the band is enabled.
    ''' </summary>
    Private Sub background_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles background.GotFocus
        On Error Resume Next
        If EnableBandControl Then RaiseEvent gotFocus(index)
    End Sub

    Private Sub controller_gotFocus(ByVal index As Integer)
        On Error Resume Next
        If EnableBandControl Then RaiseEvent gotFocus(index)
    End Sub
End Class
