' Two vertical slider controls derived from controller. linController maps integer track positions
' linearly to a decibel value and adds a text box for typing a value. logController maps positions
' logarithmically between a low and a high bound. In both, the constructor stores ranges and steps
' before calling createSlider, because createSlider reads them. Moving the slider, by hand or
' through setValue, runs slider_ValueChanged, which recomputes val from the position, updates the
' label and raises the value-change event.
Imports System.Math
Public Class linController
    Inherits controller
    Sub New(ByVal _index As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, Optional ByVal _min As Double = -18, Optional ByVal _max As Double = 12, Optional ByVal _initVal As Double = 0, Optional ByVal _slHeight As Integer = 100, Optional ByVal _slWidth As Integer = 30, Optional ByVal _btHeight As Integer = 25, Optional ByVal _rtHeight As Integer = 15, Optional ByVal _smallStepPieces As Integer = 100, Optional ByVal _mediumStepPieces As Integer = 10, Optional ByVal _largeStepPieces As Integer = 5)
        x_Pos = _x
        y_Pos = _y
        slWidth = _slWidth
        slHeight = _slHeight
        smallStepPieces = _smallStepPieces
        mediumstepPieces = _mediumStepPieces
        largeStepPieces = _largeStepPieces
        vmin = _min
        vmax = _max
        ' Each step is the range split into its number of pieces: with the defaults of -18 to 12
        ' dB and 100 pieces, smallStep is 0.3 dB, mediumstep is 3 dB and largeStep is 6 dB.
        smallStep = (vmax - vmin) / smallStepPieces
        mediumstep = (vmax - vmin) / mediumstepPieces
        largeStep = (vmax - vmin) / largeStepPieces
        rtHeight = _rtHeight
        boxed = False
        ' Track bounds are the value bounds counted in small steps, so a position times smallStep
        ' is the value and 0 dB falls on position 0: with the defaults, max is 40 and min is -60.
        max = vmax / smallStep
        min = vmin / smallStep
        par = _parent
        btHeight = _btHeight
        val = _initVal
        index = _index
        createValText()
        createSlider()
        createButtons()
    End Sub

#Region "Creazione e dimensionamento oggetti"
    Private Sub createSlider()
        slider.Orientation = Orientation.Vertical
        slider.SetBounds(x_Pos + Math.Max(slWidth - 35, 0) / 2, y_Pos + 20 + 3, slWidth, slHeight)
        ' Both ratios reduce to piece counts, which gives a tick every 10 positions and a large
        ' change of 20 positions with the defaults.
        slider.TickFrequency = CInt(mediumstep / smallStep)
        slider.SmallChange = 1
        slider.LargeChange = CInt(largeStep / smallStep)
        ' Minimum and Maximum are set before Value, because a TrackBar rejects a Value outside its
        ' current range, which starts at 0 to 10.
        slider.Maximum = CInt(max)
        slider.Minimum = CInt(min)
        slider.Parent = par
        slider.TickStyle = Windows.Forms.TickStyle.Both
        slider.Cursor = Cursors.Hand
        ' CInt rounds to the nearest position, so an initial 1 dB becomes position 3 and reads
        ' back as 0.9 dB.
        slider.Value = CInt(val / smallStep)
        slider.Show()
    End Sub
    ''' <param name="v">Valore in dB da assegnare alla slider della volumetria</param>
    Public Sub setValue(ByVal v As Double)
        ' Values outside vmin..vmax leave the slider where it is.
        If (v > vmax Or v < vmin) Then
            Dim ex As New ArgumentException("Value must be between " & vmin & " and " & vmax)
            ' The rejected value is not kept in the box, which goes back to the current value.
            valText.Text = CStr(val)
        Else
            ' Setting Value runs slider_ValueChanged, which refreshes val, the label and the text
            ' box; a TrackBar fires nothing when the position is unchanged.
            slider.Value = CInt(v / smallStep)
        End If
    End Sub
    Private Sub slider_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles slider.ValueChanged
        ' val is always a whole number of small steps, so a typed value comes back snapped to that
        ' grid.
        val = slider.Value * smallStep
        lab.Text = val & "dB"
        ' The event is raised before the text box is rewritten, and rewriting the box runs
        ' textCheck again through TextChanged.
        raiseEventValChange()
        valText.Text = CStr(val)
    End Sub
#End Region
#Region "text changes"
    Private Sub btReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReset.Click
        ' Position 0 stands for 0 dB, because a position is a value divided by smallStep.
        slider.Value = 0

    End Sub
    Private Sub textCheck(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles valText.TextChanged
        Dim punto As Boolean = False
        Dim index As Integer = CInt(sender.tabindex)
        Dim i As Integer = 1, taglio As Integer, cursore As Integer
        cursore = valText.SelectionStart
        taglio = 0
        ' The text is scanned left to right and keeps digits, one comma that is not first, and a
        ' minus only in first place. i advances only when a character is kept, because a removal
        ' shifts the next character into slot i.
        While i <= Len(valText.Text)
            ' controlla se è un carattere lecito
            Dim c As Char
            c = GetChar(valText.Text, i)
            If Not (IsNumeric(c)) And Not (CStr(c) = ",") And Not (CStr(c) = "-") Then
                'rimuove caratteri non validi
                valText.Text = valText.Text.Remove(i - 1, 1)
                'aggiorna lo spostamento del cursore
                taglio = taglio + 1
            ElseIf CStr(c) = "," And (punto Or i = 1) Then
                ' rimuove la virgola se è già presente o in primo posto
                valText.Text = valText.Text.Remove(i - 1, 1)
                'aggiorna lo spostamento del cursore
                taglio = taglio + 1
            ElseIf (CStr(c) = "-" And i > 1) Then
                'se il tentativo è quello di inserire il - in una posizione diversa dalla prima, lo rimuove
                valText.Text = valText.Text.Remove(i - 1, 1)
                'aggiorna lo spostamento del cursore
                taglio = taglio + 1
            Else
                If CStr(c) = "," Then
                    punto = True
                End If
                i = i + 1
            End If
        End While
        ' taglio counts the removals so the caret moves back by that many: typing a letter after
        ' the 1 of "12" puts the caret at 2, and one removal brings it back to 1, just after the
        ' 1.
        valText.SelectionStart = Math.Max(0, cursore - taglio)
        valText.SelectionLength = 0
    End Sub
    Private Sub textLostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles valText.LostFocus
        ' This check stops CDbl from throwing on text that passed the character filter but is not
        ' a number.
        If Not IsNumeric(valText.Text) Then
            valText.Text = "0"
        End If
        ' An empty box, or one holding no number such as a lone minus, commits 0 dB.
        Me.setValue(CDbl(valText.Text))
    End Sub
    Private Sub textPressEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles valText.KeyDown
        ' handles the pressing of the enter key on the respective textbox
        If e.KeyCode = Keys.Enter Then
            ' Enter commits the value the same way as losing focus, without leaving the box.
            If Not IsNumeric(valText.Text) Then
                valText.Text = "0"
            End If
            Me.setValue(CDbl(valText.Text))
        End If
    End Sub
#End Region
End Class
Public Class logController
    Inherits controller
    Sub New(ByVal _index As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, Optional ByVal _vmin As Double = 20, Optional ByVal _vmax As Double = 20000, Optional ByVal _initVal As Double = 0, Optional ByVal _slHeight As Integer = 100, Optional ByVal _slWidth As Integer = 30, Optional ByVal _btHeight As Integer = 25, Optional ByVal _rtHeight As Integer = 25, Optional ByVal _smallStepPieces As Integer = 100, Optional ByVal _mediumStepPieces As Integer = 10, Optional ByVal _largeStepPieces As Integer = 5)
        x_Pos = _x
        y_Pos = _y
        slWidth = _slWidth
        slHeight = _slHeight
        smallStepPieces = _smallStepPieces
        mediumstepPieces = _mediumStepPieces
        largeStepPieces = _largeStepPieces
        ' Positions run from 0 to smallStepPieces in unit steps, and ticks and large changes are
        ' whole numbers of positions: 10 and 20 with the defaults.
        smallStep = 1
        mediumstep = Int(smallStepPieces / mediumstepPieces)
        largeStep = Int(smallStepPieces / largeStepPieces)
        vmin = _vmin
        vmax = _vmax
        ' The logs of the bounds are cached for the value-to-position mapping and must be
        ' refreshed whenever vmin or vmax changes, as changeMin and changeMax do.
        lnvmin = ln(vmin)
        lnvmax = ln(vmax)
        max = smallStepPieces
        min = 0
        par = _parent
        btHeight = _btHeight
        rtHeight = _rtHeight
        val = _initVal
        index = _index
        createLabel()
        createSlider()
        createButtons()
    End Sub
    Dim lnvmax As Double
    Dim lnvmin As Double

#Region "Creazione e dimensionamento oggetti"
    Private Sub createSlider()
        slider.Orientation = Orientation.Vertical
        slider.SetBounds(x_Pos, y_Pos + 20 + 3, slWidth, slHeight)
        slider.TickFrequency = CInt(mediumstep)
        slider.SmallChange = 1
        slider.LargeChange = CInt(largeStep)
        slider.Maximum = CInt(max)
        slider.Minimum = CInt(min)
        slider.Parent = par
        slider.TickStyle = Windows.Forms.TickStyle.Both
        slider.Cursor = Cursors.Hand
        ' Int rounds down here, while setValue rounds to the nearest step. The initial value is
        ' clamped to the bounds first, as setValue does, so 0 starts at vmin.
        If (val > vmax) Then val = vmax
        If (val < vmin) Then val = vmin
        ' The position is the value's share of the log range: with the defaults, 1000 gives
        ' ln(50)/ln(1000), about 0.566, so 56.6, which Int turns into 56.
        slider.Value = CInt(Int(min + (max - min) * (ln(val) - lnvmin) / (lnvmax - lnvmin)))
        slider.Show()
    End Sub
    Public Sub setValue(ByVal v As Double)

        If (v > vmax) Then v = vmax
        If (v < vmin) Then v = vmin
        ' This uses the same mapping as createSlider, but CInt rounds, so 1000 goes to position
        ' 57.
        slider.Value = CInt(min + (max - min) * (ln(v) - lnvmin) / (lnvmax - lnvmin))

    End Sub
    Private Sub slider_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles slider.ValueChanged
        ' This is the inverse mapping, vmin*(vmax/vmin)^(p/100) with the defaults: position 50
        ' gives about 632.5, the geometric mean of 20 and 20000.
        val = vmin * ((vmax / vmin) ^ ((slider.Value - min) / (max - min)))
        lab.Text = CStr(val)
        raiseEventValChange()
    End Sub
#End Region
    Private Sub btReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReset.Click

    End Sub
    Private Function ln(ByVal a As Double) As Double
        ' Non-positive input returns -1000000 without calling Log, so the mapping always receives
        ' a finite number.
        If (a <= 0) Then Return -1000000
        Return Log(a)
    End Function

    ''' <summary>
    ''' The slider keeps its position, so the value it stands for is recomputed against the new
    ''' bound and shown. Unlike slider_ValueChanged, this raises no value-change event.
    ''' </summary>
    Public Sub changeMin(ByVal _newMin As Double)
        vmin = _newMin
        lnvmin = ln(vmin)
        val = vmin * ((vmax / vmin) ^ ((slider.Value - min) / (max - min)))
        lab.Text = CStr(val)
    End Sub
    Public Sub changeMax(ByVal _newMax As Double)
        vmax = _newMax
        lnvmax = ln(vmax)
        val = vmin * ((vmax / vmin) ^ ((slider.Value - min) / (max - min)))
        lab.Text = CStr(val)
    End Sub
End Class
