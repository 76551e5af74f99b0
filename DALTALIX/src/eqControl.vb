' Builds and drives a seven-band graphic equalizer on a parent container. Each band has a
' bandControl for numeric entry, three draggable sign handles on an eqDrawing plot (a central one
' for frequency and gain, and side ones for bandwidth), and axis labels around the plot. The
' bandControl objects hold the committed values; updateDrawing copies them into the plot and
' places every handle from them. The graphicallySet methods turn a handle position into values:
' the Fake variants only preview on the plot, while the plain ones write to the band and raise
' parameterChanged. Each method starts with On Error Resume Next, so a failing statement is
' skipped and execution continues.
Imports System.Windows.Forms.Form
Public Class eqControl
    ''' <summary>
    ''' Handles of the selected band use the Active colors; the other bands' handles use the
    ''' Inactive ones (see chooseBand).
    ''' </summary>
    Private colorCentralActive, colorCentralInactive, colorSideActive, colorSideInactive As System.Drawing.Color
    Private activeBackColor As System.Drawing.Color = System.Drawing.Color.Cyan
    ''' <summary>
    ''' Container that every created label, handle, band control and the plot are placed on; its
    ''' BackColor is restored on unselected bands.
    ''' </summary>
    Private par As Object
    Private x_Pos, y_Pos, picWidth, picHeight As Integer
    Private index As Integer
    Private name As String
    ''' <summary>
    ''' The seven-element arrays here and below are indexed 1 to 7; element 0 is never used.
    ''' </summary>
    Private initGains(7) As Double
    Private initFreqs(7) As Double
    Private initBndws(7) As Double

    ''' <summary>
    ''' Set to the TabIndex of the handle being dragged: 1–7 are left handles, 8–14 central and
    ''' 15–21 right, one per band in order.
    ''' </summary>
    Public signMovingIndex As Integer
    Private offset As Drawing.Point
    ''' <summary>
    ''' Central handles, 8x8, mark frequency and gain; left and right handles, 6x6, mark the
    ''' bandwidth edges at half the band's gain height.
    ''' </summary>
    Private centralHandlers(7) As sign
    Private leftHandlers(7) As sign
    Private rightHandlers(7) As sign
    Private picture As eqDrawing
    ''' <summary>
    ''' Source of truth for each band's gain, frequency and bandwidth; the plot and handles are
    ''' redrawn from these.
    ''' </summary>
    Private band(7) As bandControl
    ''' <summary>
    ''' Only elements 1 to 13 (frequency ticks) and 1 to 6 (gain ticks) are filled by createLabels.
    ''' </summary>
    Private xLabels(20) As Label
    Private yLabels(20) As Label
    Private freqLabel As Label
    Private bndwLabel As Label
    Private gainLabel As Label
    Private visible As Boolean
    Public Function getLeft() As Integer
        On Error Resume Next
        Return x_Pos
    End Function

    Public Function getTop() As Integer
        On Error Resume Next
        Return y_Pos
    End Function

    ''' <summary>
    ''' Plot edges are read from the eqDrawing itself, while width and height come from the values
    ''' passed to the constructor.
    ''' </summary>
    Public Function getPicLeft() As Integer
        On Error Resume Next
        Return picture.getLeft
    End Function

    Public Function getPicRight() As Integer
        On Error Resume Next
        Return picture.getLeft + picWidth
    End Function

    Public Function getPicWidth() As Integer
        On Error Resume Next
        Return picWidth
    End Function

    Public Function getPicTop() As Integer
        On Error Resume Next
        Return picture.getTop
    End Function

    Public Function getPicBottom() As Integer
        On Error Resume Next
        Return picture.getTop + picHeight
    End Function


    Public Function getPicheight() As Integer
        On Error Resume Next
        Return picHeight
    End Function

    ''' <summary>
    ''' The plot starts 85 pixels right of x_Pos, leaving room for the gain labels at x_Pos + 60,
    ''' which are 25 wide.
    ''' </summary>
    Private picLeft, picTop As Integer

    ''' <summary>
    ''' Creation order matters: bands and plot must exist before chooseBand and updateDrawing touch
    ''' them, and the handles must exist before chooseBand deactivates them.
    ''' </summary>
    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_pos As Integer, ByVal _parent As Object, ByVal _picWidth As Integer, ByVal _picHeight As Integer, Optional ByVal _visible As Boolean = False, Optional ByVal _name As String = "Trinca de equalizadores")
        MyBase.New()
        On Error Resume Next
        x_Pos = _x_Pos
        y_Pos = _y_pos
        par = _parent
        index = _index
        name = _name
        picWidth = _picWidth
        picHeight = _picHeight
        visible = _visible
        picLeft = x_Pos + 85
        picTop = y_Pos

        ' Every band starts flat at 0 gain, 1000 centre frequency and 100 bandwidth.
        For i As Integer = 1 To 7
            initGains(i) = 0
            initFreqs(i) = 1000
            initBndws(i) = 100
        Next

        Dim auxI As Integer
        For auxI = 1 To 7
            ' Band controls sit in one row 300 pixels below y_Pos, 57 pixels apart: band 1 at
            ' x_Pos + 90, band 7 at x_Pos + 432.
            band(auxI) = New bandControl(auxI, x_Pos + 90 + (auxI - 1) * 57, y_Pos + 280 + 20, par, initGains(auxI), initFreqs(auxI), initBndws(auxI), -18, 12, 140, 44, 25, 300, 10, 6, True, "Banda")
            ' Typed-in edits and focus on a band control select that band and redraw through these
            ' two handlers.
            AddHandler band(auxI).parameterChanged, New bandControl.parameterChangedEventHandler(AddressOf parameterChangeHandle)
            AddHandler band(auxI).gotFocus, New bandControl.gotFocusEventHandler(AddressOf focusHandle)
        Next

        picture = New eqDrawing(1, par, picLeft, picTop, picWidth, picHeight, System.Drawing.Color.Red)
        colorCentralActive = System.Drawing.Color.Blue
        colorCentralInactive = System.Drawing.Color.DodgerBlue
        colorSideActive = System.Drawing.Color.Red
        colorSideInactive = System.Drawing.Color.IndianRed

        createLabels()
        createLeftHandlers()
        createCentralHandlers()
        createRightHandlers()
        ' Index 0 matches no band, so this call deactivates all handles and leaves every band
        ' control on the parent's colour.
        chooseBand(0)

        ' show itself calls updateDrawing, so a visible control is drawn right away.
        If visible = True Then
            show()
            updateDrawing()
        Else
            hide()
        End If
    End Sub

    ''' <summary>
    ''' Switches the band inputs and all 21 handles together.
    ''' </summary>
    Public Sub EnableEqControl(ByVal Enable As Boolean)
        On Error Resume Next
        Dim I As Integer
        For I = 1 To 7
            band(I).EnabledBandControl(Enable)
            centralHandlers(I).Enabled = Enable
            leftHandlers(I).Enabled = Enable
            rightHandlers(I).Enabled = Enable
        Next
    End Sub

    ''' <summary>
    ''' Places tick labels on a log frequency axis (20 Hz to 20 kHz) under the plot and a linear
    ''' gain axis (-18 to 12 dB) to its left, plus three captions beside the band controls.
    ''' </summary>
    Private Sub createLabels()
        On Error Resume Next
        Dim vFrecuency As New Collection
        Dim vGain As New Collection
        vFrecuency.Add(20)
        vFrecuency.Add(40)
        vFrecuency.Add(70)
        vFrecuency.Add(100)
        vFrecuency.Add(200)
        vFrecuency.Add(400)
        vFrecuency.Add(700)
        vFrecuency.Add(1000)
        vFrecuency.Add(2000)
        vFrecuency.Add(4000)
        vFrecuency.Add(7000)
        vFrecuency.Add(10000)
        vFrecuency.Add(20000)
        vGain.Add(-18)
        vGain.Add(-12)
        vGain.Add(-6)
        vGain.Add(0)
        vGain.Add(6)
        vGain.Add(12)
        Dim i As Integer = 0
        For Each item In vFrecuency
            i = i + 1
            xLabels(i) = New Label
            xLabels(i).SetBounds(picLeft + findX(item, 20, 20000, picWidth) - 9, picTop + picHeight, 20, 11)
            ' Labels with three characters (100–700, or 10K and 20K) are moved 2 pixels left and
            ' widened to 25 so the text stays centred on the tick.
            If ((item >= 100 And item < 1000) Or item >= 10000) Then
                xLabels(i).Left = xLabels(i).Left - 2
                xLabels(i).Width = 25
            End If
            xLabels(i).Parent = par
            ' Integer division gives the kilo form, for example 7000 becomes "7K".
            If item < 1000 Then xLabels(i).Text = item Else xLabels(i).Text = item \ 1000 & "K"
            xLabels(i).Font = New System.Drawing.Font("Comic Sans MS", 7.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
        Next
        ' The 20 Hz tick sits at x = 0, where the default -9 shift would push its label past the
        ' plot's left edge.
        xLabels(1).Left = picLeft - 8
        i = 0
        For Each item In vGain
            i = i + 1
            yLabels(i) = New Label
            ' Each label is centred on its tick by the -7; for example findY(0, -18, 12, 200)
            ' gives 79, so the 0 dB label top is picTop + 72.
            yLabels(i).SetBounds(x_Pos + 60, picTop + findY(item, -18, 12, picHeight) - 7, 25, 11)
            yLabels(i).TextAlign = Drawing.ContentAlignment.MiddleRight
            yLabels(i).Parent = par
            yLabels(i).Text = item
            yLabels(i).Font = New System.Drawing.Font("Comic Sans MS", 7.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)
        Next
        ' The -18 dB tick is at the plot's bottom row; this lifts its label to just above the
        ' bottom edge, clear of the frequency labels, and brings it to the front.
        yLabels(1).Top = picTop + picHeight - 9
        yLabels(1).BringToFront()

        freqLabel = New Label
        freqLabel.SetBounds(x_Pos, y_Pos + 280 + 20, 90, 20)
        freqLabel.Parent = par
        freqLabel.TextAlign = Drawing.ContentAlignment.MiddleCenter
        freqLabel.Show()
        freqLabel.BringToFront()
        freqLabel.Text = "Frecuencia (Hz)"
        freqLabel.Font = New System.Drawing.Font("Times New Roman", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)

        bndwLabel = New Label
        bndwLabel.SetBounds(x_Pos, y_Pos + 280 + 20 + 25, 90, 20)
        bndwLabel.Parent = par
        bndwLabel.TextAlign = Drawing.ContentAlignment.MiddleCenter
        bndwLabel.Show()
        bndwLabel.BringToFront()
        bndwLabel.Text = "A.Banda (Oct)"
        bndwLabel.Font = New System.Drawing.Font("Times New Roman", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)

        gainLabel = New Label
        gainLabel.SetBounds(x_Pos + 30, y_Pos + 280 + 20 + 110, 60, 20)
        gainLabel.Parent = par
        gainLabel.TextAlign = Drawing.ContentAlignment.MiddleCenter
        gainLabel.Show()
        gainLabel.BringToFront()
        gainLabel.Text = "Ganancia (dB)"
        gainLabel.Font = New System.Drawing.Font("Times New Roman", 9.0!, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point)

    End Sub

    Private Sub createCentralHandlers()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To 7
            centralHandlers(i) = New sign(i, par, x_Pos, y_Pos, True, 8, 8, colorCentralActive, colorCentralInactive, True)
            ' TabIndex encodes both handle kind and band number; clickPoint and signMovingIndex
            ' depend on these 8–14 values.
            centralHandlers(i).TabIndex = 7 + i
            ' startDrag is attached first, so it runs before clickPoint on the same MouseDown.
            AddHandler centralHandlers(i).MouseDown, AddressOf startDrag
            AddHandler centralHandlers(i).MouseDown, AddressOf clickPoint
            AddHandler centralHandlers(i).MouseClick, AddressOf clickPoint
        Next
    End Sub

    Private Sub createLeftHandlers()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To 7
            leftHandlers(i) = New sign(i, par, x_Pos, y_Pos, True, 6, 6, colorSideActive, colorSideInactive, True)
            ' Left handles use TabIndex 1–7, which equals their band number.
            leftHandlers(i).TabIndex = i
            AddHandler leftHandlers(i).MouseDown, AddressOf startDrag
            AddHandler leftHandlers(i).MouseDown, AddressOf clickPoint
            AddHandler leftHandlers(i).MouseClick, AddressOf clickPoint
        Next
    End Sub

    Private Sub createRightHandlers()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To 7
            rightHandlers(i) = New sign(i, par, x_Pos, y_Pos, True, 6, 6, colorSideActive, colorSideInactive, True)
            ' Right handles use TabIndex 15–21.
            rightHandlers(i).TabIndex = 14 + i
            AddHandler rightHandlers(i).MouseDown, AddressOf startDrag
            AddHandler rightHandlers(i).MouseDown, AddressOf clickPoint
            AddHandler rightHandlers(i).MouseClick, AddressOf clickPoint
        Next
    End Sub


    ''' <summary>
    ''' Commits a central-handle position: p.Y maps linearly to gain and p.X logarithmically to
    ''' frequency, and each value raises its own parameterChanged.
    ''' </summary>
    Public Sub graphicallySetCentral(ByVal bandIndex As Integer, ByVal p As Drawing.Point)
        On Error Resume Next
        'graphical change
        Dim gain As Double
        ' Gain runs from 12 at p.Y = 0 down to -18 at p.Y = picHeight; with picHeight 200 and p.Y
        ' 100, (100/200)*30 - 18 gives -3.
        gain = picHeight - p.Y
        gain = gain / picHeight
        gain = gain * 30
        gain = gain - 18
        band(bandIndex).setGain(gain)
        RaiseEvent parameterChanged(index, bandIndex, "gain")
        Dim freq As Double
        freq = p.X
        ' The plot width spans a factor of 1000 in frequency: p.X = 0 gives 20 Hz, p.X = picWidth
        ' gives 20000 Hz, and the midpoint gives about 632 Hz.
        freq = 20 * 1000 ^ (freq / picWidth)
        band(bandIndex).setFreq(freq)
        RaiseEvent parameterChanged(index, bandIndex, "freq")
    End Sub

    ''' <summary>
    ''' Preview of a central drag: the plot and all three handles of the band move, but the band
    ''' control keeps its old values, so a later updateDrawing snaps back to them unless
    ''' graphicallySetCentral is called.
    ''' </summary>
    Public Sub graphicallySetCentralFake(ByVal bandIndex As Integer, ByVal p As Drawing.Point)
        On Error Resume Next
        Dim gain, central, leftSign, rightSign As Double
        gain = picHeight - p.Y
        gain = gain / picHeight
        gain = gain * 30
        gain = gain - 18
        picture.setGain(bandIndex, gain)
        central = p.X
        central = 20 * 1000 ^ (central / picWidth)
        picture.setFreq(bandIndex, central)
        picture.setBndw(bandIndex, band(bandIndex).getBndw)
        picture.update()
        ' Side edges lie bndw/2000 octaves each side of the centre; bndw 2000 at 1000 Hz puts them
        ' at 500 and 2000 Hz.
        leftSign = central * 2 ^ (-band(bandIndex).getBndw / 2000)
        rightSign = central * 2 ^ (band(bandIndex).getBndw / 2000)
        'getting the central sign point
        p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(central) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 4, y_Pos + picHeight * (1 - (gain - -18) / 30) - 4)
        centralHandlers(bandIndex).Location = p
        centralHandlers(bandIndex).BringToFront()
        ' A side handle is hidden when its edge frequency falls outside the 20–20000 Hz axis.
        If leftSign >= 20 And leftSign <= 20000 Then
            leftHandlers(bandIndex).Visible = True
        Else
            leftHandlers(bandIndex).Visible = False
        End If
        ' Side handles sit at half the band's gain; a gain of 12 places them at the 6 dB height.
        p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(leftSign) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (gain / 2 - -18) / 30) - 3)
        leftHandlers(bandIndex).Location = p
        leftHandlers(bandIndex).BringToFront()
        If rightSign >= 20 And rightSign <= 20000 Then
            rightHandlers(bandIndex).Visible = True
        Else
            rightHandlers(bandIndex).Visible = False
        End If
        p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(rightSign) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (gain / 2 - -18) / 30) - 3)
        rightHandlers(bandIndex).Location = p
        rightHandlers(bandIndex).BringToFront()
    End Sub

    ''' <summary>
    ''' Commits a left-handle drag: the bandwidth is the octave distance from the dropped frequency
    ''' up to the centre, times 2000.
    ''' </summary>
    Public Sub graphicallySetLeft(ByVal bandIndex As Integer, ByVal p As Drawing.Point)
        On Error Resume Next
        Dim f1 As Double = p.X
        f1 = 20 * 1000 ^ (f1 / picWidth)
        Dim q As Double
        q = band(bandIndex).getFreq / f1
        Dim bndw As Double
        ' With the centre at 1000 Hz and the handle at 500 Hz, q is 2 and bndw is 2000.
        bndw = (2000 * Math.Log(q)) / Math.Log(2)
        ' Results above 4000 are capped at 4000; results below 10, including zero or negative
        ' values when the handle is at or past the centre, become 1.
        If bndw > 4000 Then
            bndw = 4000
        ElseIf bndw < 10 Then
            bndw = 1
        End If
        band(bandIndex).setBndw(bndw)
        RaiseEvent parameterChanged(index, bandIndex, "bndw")
    End Sub

    ''' <summary>
    ''' Same bandwidth calculation as graphicallySetLeft, but only the plot and both side handles
    ''' are updated; the band control is left unchanged.
    ''' </summary>
    Public Sub graphicallySetLeftFake(ByVal bandIndex As Integer, ByVal p As Drawing.Point)
        On Error Resume Next
        Dim f1 As Double = p.X
        f1 = 20 * 1000 ^ (f1 / picWidth)
        Dim q As Double
        q = band(bandIndex).getFreq / f1
        Dim bndw As Double
        bndw = (2000 * Math.Log(q)) / Math.Log(2)
        If bndw > 4000 Then
            bndw = 4000
        ElseIf bndw < 10 Then
            bndw = 1
        End If
        picture.setBndw(bandIndex, bndw)
        picture.update()
        'getting the left sign point
        Dim freq, left, right As Double
        freq = band(bandIndex).getFreq
        ' Both side handles are moved because a bandwidth change shifts the left and right edges
        ' symmetrically.
        left = freq * 2 ^ (-bndw / 2000)
        right = freq * 2 ^ (bndw / 2000)
        If left >= 20 And left <= 20000 Then
            leftHandlers(bandIndex).Visible = True
        Else
            leftHandlers(bandIndex).Visible = False
        End If
        p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(left) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (getBand(bandIndex).getGain / 2 - -18) / 30) - 3)
        leftHandlers(bandIndex).Location = p
        leftHandlers(bandIndex).BringToFront()
        If right >= 20 And right <= 20000 Then
            rightHandlers(bandIndex).Visible = True
        Else
            rightHandlers(bandIndex).Visible = False
        End If
        p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(right) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (getBand(bandIndex).getGain / 2 - -18) / 30) - 3)
        rightHandlers(bandIndex).Location = p
        rightHandlers(bandIndex).BringToFront()
    End Sub

    ''' <summary>
    ''' Mirror of graphicallySetLeft: q is the dropped frequency over the centre, so a handle at
    ''' 4000 Hz with the centre at 1000 Hz gives bndw 4000.
    ''' </summary>
    Public Sub graphicallySetRight(ByVal bandIndex As Integer, ByVal p As Drawing.Point)
        On Error Resume Next
        Dim f2 As Double = p.X
        f2 = 20 * 1000 ^ (f2 / picWidth)
        Dim q As Double
        q = f2 / band(bandIndex).getFreq
        Dim bndw As Double
        bndw = (2000 * Math.Log(q)) / Math.Log(2)
        If bndw > 4000 Then
            bndw = 4000
        ElseIf bndw < 10 Then
            bndw = 1
        End If
        band(bandIndex).setBndw(bndw)
        RaiseEvent parameterChanged(index, bandIndex, "bndw")
    End Sub

    ''' <summary>
    ''' Preview counterpart of graphicallySetRight; it recomputes both side handles from the new
    ''' bandwidth without touching the band control.
    ''' </summary>
    Public Sub graphicallySetRightFake(ByVal bandIndex As Integer, ByVal p As Drawing.Point)
        On Error Resume Next
        Dim f2 As Double = p.X
        f2 = 20 * 1000 ^ (f2 / picWidth)
        Dim q As Double
        q = f2 / band(bandIndex).getFreq
        Dim bndw As Double
        bndw = (2000 * Math.Log(q)) / Math.Log(2)
        If bndw > 4000 Then
            bndw = 4000
        ElseIf bndw < 10 Then
            bndw = 1
        End If
        picture.setBndw(bandIndex, bndw)
        picture.update()
        'getting the side sign points
        Dim freq, left, right As Double
        freq = band(bandIndex).getFreq
        left = freq * 2 ^ (-bndw / 2000)
        right = freq * 2 ^ (bndw / 2000)
        If left >= 20 And left <= 20000 Then
            leftHandlers(bandIndex).Visible = True
        Else
            leftHandlers(bandIndex).Visible = False
        End If
        p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(left) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (getBand(bandIndex).getGain / 2 - -18) / 30) - 3)
        leftHandlers(bandIndex).Location = p
        leftHandlers(bandIndex).BringToFront()
        If right >= 20 And right <= 20000 Then
            rightHandlers(bandIndex).Visible = True
        Else
            rightHandlers(bandIndex).Visible = False
        End If
        p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(right) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (getBand(bandIndex).getGain / 2 - -18) / 30) - 3)
        rightHandlers(bandIndex).Location = p
        rightHandlers(bandIndex).BringToFront()
    End Sub

    ''' <summary>
    ''' Starts a Move drag carrying the handle itself as its data, after recording which handle is
    ''' moving.
    ''' </summary>
    Private Sub startDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        signMovingIndex = sender.TabIndex
        ' DoDragDrop does not return until the drag ends, so the clickPoint handler on the same
        ' MouseDown runs afterwards.
        sender.DoDragDrop(sender, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' Selects the band of the clicked handle and redraws.
    ''' </summary>
    Private Sub clickPoint(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        Dim val As Integer
        val = sender.tabindex
        ' Reduces a TabIndex in 1–21 to its band number 1–7; for example 17 becomes 10 and then 3.
        While val > 7
            val = val - 7
        End While
        chooseBand(val)
        updateDrawing()
    End Sub

    ''' <summary>
    ''' Relays a band control's change as this equalizer's parameterChanged, tagged with this
    ''' instance's index, after selecting and redrawing that band.
    ''' </summary>
    Private Sub parameterChangeHandle(ByVal band As Integer, ByVal param As String)
        On Error Resume Next
        chooseBand(band)
        updateDrawing()
        RaiseEvent parameterChanged(index, band, param)
    End Sub

    ''' <summary>
    ''' Raised with this equalizer's index, the band number 1–7, and "gain", "freq" or "bndw".
    ''' </summary>
    Public Event parameterChanged(ByVal eq As Integer, ByVal band As Integer, ByVal param As String)

    Private Sub focusHandle(ByVal i As Integer)
        On Error Resume Next
        chooseBand(i)
        updateDrawing()
    End Sub

    ''' <summary>
    ''' Out-of-range indices give Nothing to the caller, because the Resume Next handler takes the
    ''' Throw and execution continues at Exit Function.
    ''' </summary>
    Public Function getBand(ByVal i As Integer) As bandControl
        On Error Resume Next
        If i <= 0 Or i > 7 Then
            Dim er As New ArgumentException("Invalid band index")
            Throw er
            Exit Function
        Else
            Return band(i)
        End If
    End Function

    ''' <summary>
    ''' First copies every band's values into the plot so one picture.update redraws all curves,
    ''' then places all 21 handles from the same values.
    ''' </summary>
    Private Sub updateDrawing()
        On Error Resume Next
        For i As Integer = 1 To 7
            picture.setGain(i, band(i).getGain)
            picture.setFreq(i, band(i).getFreq)
            picture.setBndw(i, band(i).getBndw)
        Next
        Dim p As New Point
        picture.update()
        For i = 1 To 7
            Dim freq As Double = band(i).getFreq
            Dim left As Double = freq * 2 ^ (-band(i).getBndw / 2000)
            Dim right As Double = freq * 2 ^ (band(i).getBndw / 2000)
            'getting the central sign point
            p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(freq) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 4, y_Pos + picHeight * (1 - (getBand(i).getGain - -18) / 30) - 4)
            centralHandlers(i).Location = p
            centralHandlers(i).BringToFront()
            If left >= 20 And left <= 20000 Then
                leftHandlers(i).Visible = True
            Else
                leftHandlers(i).Visible = False
            End If
            p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(left) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (getBand(i).getGain / 2 - -18) / 30) - 3)
            leftHandlers(i).Location = p
            leftHandlers(i).BringToFront()
            If right >= 20 And right <= 20000 Then
                rightHandlers(i).Visible = True
            Else
                rightHandlers(i).Visible = False
            End If
            p = New Point(picture.getLeft + Int(picWidth * ((Math.Log(right) - Math.Log(20)) / (Math.Log(20000) - Math.Log(20)))) - 3, y_Pos + picHeight * (1 - (getBand(i).getGain / 2 - -18) / 30) - 3)
            rightHandlers(i).Location = p
            rightHandlers(i).BringToFront()
        Next
    End Sub

    ''' <summary>
    ''' Makes every handle visible first; updateDrawing then hides side handles whose edges fall
    ''' outside the frequency axis.
    ''' </summary>
    Public Sub show()
        On Error Resume Next
        picture.show()
        For i As Integer = 1 To 7
            band(i).show()
            centralHandlers(i).Visible = True
            leftHandlers(i).Visible = True
            rightHandlers(i).Visible = True
        Next
        updateDrawing()
        visible = True
    End Sub


    ''' <summary>
    ''' Hides the plot, band controls and handles; the axis labels and captions stay as they are.
    ''' </summary>
    Public Sub hide()
        On Error Resume Next
        picture.hide()
        For i As Integer = 1 To 7
            band(i).hide()
            centralHandlers(i).Visible = False
            leftHandlers(i).Visible = False
            rightHandlers(i).Visible = False
        Next
        visible = False
    End Sub

    ''' <summary>
    ''' Highlights band val with the Active colours and the cyan back colour, returns the others to
    ''' their Inactive look, and tells the plot which band is selected.
    ''' </summary>
    Public Sub chooseBand(ByVal val As Integer)
        On Error Resume Next
        Dim i As Integer
        ' The two loops skip val, so every other band is reset; if val is 0 or above 7, nothing is
        ' activated.
        For i = 1 To val - 1
            centralHandlers(i).deactivate()
            leftHandlers(i).deactivate()
            rightHandlers(i).deactivate()
            band(i).setBackColor(par.BackColor)
        Next
        For i = val + 1 To 7
            centralHandlers(i).deactivate()
            leftHandlers(i).deactivate()
            rightHandlers(i).deactivate()
            band(i).setBackColor(par.BackColor)
        Next
        If val > 0 And val <= 7 Then
            centralHandlers(val).activate()
            leftHandlers(val).activate()
            rightHandlers(val).activate()
            band(val).setBackColor(activeBackColor)
        End If
        picture.setBand(val)
    End Sub


    ''' <summary>
    ''' Returns 0 for an index that has no handle, because the error is skipped.
    ''' </summary>
    Public Function getCentralHandlerLeft(ByVal band As Integer) As Integer
        On Error Resume Next
        Return centralHandlers(band).Left
    End Function

    Public Function getCentralHandlerTop(ByVal band As Integer) As Integer
        On Error Resume Next
        Return centralHandlers(band).Top
    End Function

    ''' <summary>
    ''' Log-scale position: findX(1000, 20, 20000, 300) is Int(300 * ln(50)/ln(1000)) = 169.
    ''' </summary>
    Private Function findX(ByVal value As Double, ByVal min As Integer, ByVal max As Integer, ByVal picWidth As Integer) As Integer
        On Error Resume Next
        Return Int(picWidth * ((ln(value) - ln(min)) / (ln(max) - ln(min))))
    End Function

    ''' <summary>
    ''' Linear position measured from the bottom: the minimum maps to picHeight - 1 and the maximum
    ''' to -1.
    ''' </summary>
    Private Function findY(ByVal value As Double, ByVal min As Integer, ByVal max As Integer, ByVal picHeight As Integer) As Integer
        On Error Resume Next
        Dim i As Integer = Int(picHeight * (value - min) / (max - min))
        Return picHeight - i - 1
    End Function

    ''' <summary>
    ''' Natural logarithm that throws for zero or negative input instead of returning a non-number.
    ''' </summary>
    Private Function ln(ByVal a As Double) As Double
        On Error Resume Next
        If a <= 0 Then
            Dim e As New ArgumentException("Logarithm of negative or zero number")
            ' Turns off the Resume Next handler so the exception leaves ln rather than being
            ' skipped inside it.
            On Error GoTo 0
            Throw e
            Exit Function
        Else
            Return Math.Log(a)
        End If
    End Function

End Class
