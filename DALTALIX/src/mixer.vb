''' <summary>This class wraps 16 inputs into each mixer.</summary>
''' <remarks>May be viewed as a "strip" or "contraption".</remarks>
Public Class mixer
  'index is the mixer number, 
Dim num As Integer 'Number of inputs to mixer
Dim slHeight As Integer 'Slider Height
Dim slWidth As Integer 'Slider Width
Dim x_Pos As Integer 'x position (upper left corner)
Dim y_Pos As Integer  'y Position (upper left corner)
Dim par As Object 'Who holds us.

Dim distance As Integer 'The distance between each control
''' <summary>
''' These Integer fields take Double arguments, so fractional dB limits are rounded to whole
''' numbers. Only the master fader uses them; input faders are fixed at -100 to 0.
''' </summary>
Dim max As Integer
Dim min As Integer
Dim btHeight As Integer 'Used for the buttons' height
'variables used to determine output's slider's step pieces
Dim smallStepPieces As Integer
Dim mediumStepPieces As Integer
Dim largeStepPieces As Integer
Dim name As String
Dim index As Integer
'MUTE IS TO BE PLACED ABOVE THE CONTROLLER
'solo goes below!
Dim visible As Boolean
Const MUTELABEL As String = "M"
''' <summary>
''' Slots 1 to num are filled, slot 0 is never used, and slots above num stay Nothing, so every loop
''' over the inputs runs 1 To num.
''' </summary>
Dim inControllers(16) As NewController
Dim soloButtons(16) As activeButton
Dim inMuteButtons(16) As activeButton
Dim outMuteButton As activeButton
Dim outController As NewController
  ''' <summary>Initializes a New instance of a mixer.</summary>
  ''' <param name="_index">Index (name) of the Mixer.</param>
  ''' <param name="_numInputs">Number of inputs.</param>
  ''' <param name="_x">X position of the mixer.</param>
  ''' <param name="_y">Y position of the mixer.</param>
  ''' <param name="_parent">The parent asigned to this mixer.</param>
  ''' <param name="_min">The minimum value for a controller (in dB).</param>
  ''' <param name="_max">The maximum value for a controller (in dB).</param>
  ''' <param name="_distance">The distance between controllers.</param>
  ''' <param name="_slHeight">The height of the controllers. </param>
  ''' <param name="_slWidth">The width of the controllers.</param>
  ''' <param name="_btHeight">The height of the buttons.</param>
  ''' <param name="_smallStepPieces">The small equalization pieces per scroll.</param>
  ''' <param name="_mediumStepPieces">Medium equalization pieces per scroll.</param>
  ''' <param name="_largeStepPieces">Large equalization pieces per scroll.</param>
  ''' <param name="_name">The name of the mixer.</param>
  ''' <param name="_visible">Visibility of the mixer.</param>
  ''' <remarks></remarks>
  Public Sub New(ByVal _index As Integer, _
                 ByVal _numInputs As Integer, _
                 ByVal _x As Integer, _
                 ByVal _y As Integer, _
                 ByVal _parent As Object, _
                 Optional ByVal _min As Double = -100, _
                 Optional ByVal _max As Double = 12, _
                 Optional ByVal _distance As Integer = 5, _
                 Optional ByVal _slHeight As Integer = 100, _
                 Optional ByVal _slWidth As Integer = 35, _
                 Optional ByVal _btHeight As Integer = 25, _
                 Optional ByVal _smallStepPieces As Double = 1120, _
                 Optional ByVal _mediumStepPieces As Double = 10, _
                 Optional ByVal _largeStepPieces As Double = 25, _
                 Optional ByVal _name As String = "Panel", _
                 Optional ByVal _visible As Boolean = True)
    'Note: All the optional parameters where fix or
    'can be fix
    
    On Error Resume Next
    num = _numInputs
    ' The valid range is 1 to 16, matching the fixed array bounds.
    If num > 16 Or num <= 0 Then
      Dim ex As New ArgumentException("Number of controllers must be between 1 and 16")
      On Error GoTo 0
      Throw ex
    ElseIf num < 16 Then
      For i As Integer = num + 1 To 16
        inControllers(i) = Nothing
      Next i
    End If
    index = _index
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
    visible = _visible
    name = _name
    initializeComponents()
    ' This must run after initializeComponents, because show and hide touch every control it
    ' creates.
    If visible Then
      show()
    Else
      hide()
    End If
  End Sub 'New
  ''' <summary>
  ''' The same state is applied to the master and to inputs 1 to num. Slots above num are not
  ''' touched.
  ''' </summary>
  Public Sub EnableMixer(ByVal Enable As Boolean)
    'if output mute is enabled, all objects must be enabled.
    On Error Resume Next
    outMuteButton.EnableActiveButton(Enable)
    outController.Enabled = Enable
    For i As Integer = 1 To num
      soloButtons(i).EnableActiveButton(Enable)
      inMuteButtons(i).EnableActiveButton(Enable)
      inControllers(i).Enabled = Enable
    Next i
    
  End Sub
  Private Sub initializeComponents()
    On Error Resume Next
    createSoloButtons() 'Enabled by InMute and OutMute
    createInMuteButtons() 'Enabled by OutMute
    createInControllers() 'Enabled by InMute and Solos'
    'Create the outController
    outMuteButton = New activeButton(1, x_Pos + ((slWidth + distance) * 16.5) + 61, y_Pos + 35, par, 75, 40, False, True)
    outMuteButton.setName(MUTELABEL)
    AddHandler outMuteButton.clicked, AddressOf outMuteChangeHandler
    outController = New NewController
    outController.Parent = par
    outController.SetBounds(x_Pos + ((slWidth + distance) * 16.5) + 61, y_Pos + 80, 75, 250)
    outController.MaxValue = max
    outController.MinValue = min
    outController.ShowValue = NewController.chooseText.Up
    outController.BorderWidth = 3
    outController.TickFrequency = 10
    outController.scrollHeight = 45
    outController.skeletonWidth = 10
    outController.Margin = New System.Windows.Forms.Padding(5)
    outController.PointZero = True
    outController.TabIndex = 1
    outController.ShowLabel = True
    outController.Name = "Master"
    outController.Label.TextAlign = ContentAlignment.MiddleCenter
    outController.Label.Font = New Font("Comic Sans MS", 10, FontStyle.Bold, GraphicsUnit.Point)
    outController.Label.ForeColor = Color.White
    outController.Label.BackColor = Color.Black
    outController.BackColor = Color.Black
    outController.TickColor = Color.White
    outController.skeletonColor = Color.DarkGray
    outController.SkeletonColorGraduation = True
    outController.scrollColor = Color.DarkGoldenrod
    outController.ScrollColorGraduation = True
    outController.TextBox.BackColor = par.backColor
    outController.zeroColor = Color.Red
    AddHandler outController.ValueChanged, AddressOf outGainChangeHandler
    outController.Enabled = False
  End Sub
  Private Sub createSoloButtons()
    On Error Resume Next
    For i As Integer = 1 To num
      ' The column step is slWidth + distance + 5 and the width is slWidth + 8. With the defaults,
      ' input 3 starts 90 px right of x_Pos and each column is 43 px wide, which leaves 2 px
      ' between columns.
      soloButtons(i) = New activeButton(i, x_Pos + ((slWidth + distance + 5) * (i - 1)), y_Pos + 55, par, slWidth + 8, 20, False, True)
      soloButtons(i).setName("S")
      AddHandler soloButtons(i).clicked, AddressOf soloChangeHandler
      soloButtons(i).EnableActiveButton(False)
    Next i
  End Sub
  Private Sub createInMuteButtons()
    On Error Resume Next
    For i As Integer = 1 To num
      ' The mute row at y+35 is 20 px tall, so the solo row at y+55 sits directly under it, and
      ' the faders start at y+80.
      inMuteButtons(i) = New activeButton(i, x_Pos + ((slWidth + distance + 5) * (i - 1)), y_Pos + 35, par, slWidth + 8, 20, False, True)
      inMuteButtons(i).setName(MUTELABEL)
      AddHandler inMuteButtons(i).clicked, AddressOf inMuteChangeHandler
      inMuteButtons(i).EnableActiveButton(False)
    Next i
  End Sub
  Private Sub createInControllers()
    
    For i As Integer = 1 To num
      On Error Resume Next
      inControllers(i) = New NewController
      ' par is late bound. It must accept being a control's Parent and must expose backColor, or
      ' On Error Resume Next skips those settings without notice.
      inControllers(i).Parent = par
      inControllers(i).SetBounds(x_Pos + ((slWidth + distance + 5) * (i - 1)), y_Pos + 80, slWidth + 8, 250)
      inControllers(i).MaxValue = 0
      inControllers(i).MinValue = -100
      inControllers(i).ShowValue = NewController.chooseText.Up
      inControllers(i).BorderWidth = 0
      inControllers(i).TickFrequency = 10
      inControllers(i).scrollHeight = 45
      inControllers(i).skeletonWidth = 10
      inControllers(i).Margin = New System.Windows.Forms.Padding(2)
      inControllers(i).PointZero = True
      ' inGainChangeHandler reports sender.tabindex as the input number, so TabIndex must stay
      ' equal to i or gain events name the wrong input.
      inControllers(i).TabIndex = i
      inControllers(i).ShowLabel = True
      inControllers(i).Name = CStr(i)
      inControllers(i).Label.TextAlign = ContentAlignment.MiddleCenter
      inControllers(i).Label.Font = New Font("Comic Sans MS", 10, FontStyle.Bold, GraphicsUnit.Point)
      inControllers(i).Label.ForeColor = Color.White
      inControllers(i).Label.BackColor = Color.Black
      inControllers(i).BackColor = Color.Black
      inControllers(i).TickColor = Color.White
      inControllers(i).skeletonColor = Color.DarkGray
      inControllers(i).SkeletonColorGraduation = True
      inControllers(i).scrollColor = Color.DarkGoldenrod
      inControllers(i).ScrollColorGraduation = True
      inControllers(i).TextBox.BackColor = par.backColor
      inControllers(i).zeroColor = Color.Red
      AddHandler inControllers(i).ValueChanged, AddressOf inGainChangeHandler
      ' Every control starts disabled. EnableMixer turns them on together.
      inControllers(i).Enabled = False
    Next i
  End Sub

  Public Function getInController(ByVal i) As NewController
    'NOTE THIS METHOD REQUIRES :
    'MixerName.isMixerEnabled(i) = true and;
    'MixerName.getInMute(i) = false and;
    'MixerName.getSolo(i) = false;

    On Error Resume Next
    ' Because of On Error Resume Next, an index outside 1 to num gives Nothing instead of an
    ' exception.
    Return inControllers(i)
  End Function
  Public Function getInMute(ByVal input As Integer) As Boolean

    On Error Resume Next
    ' An input outside 1 to num gives False instead of an exception.
    Return inMuteButtons(input).isEnabled
  End Function
  Public Function getOutController() As NewController

    On Error Resume Next
    Return outController
  End Function
  Public Function getOutMute() As Boolean

    On Error Resume Next
    Return outMuteButton.isEnabled
  End Function
  Public Function getSolo(ByVal input As Integer) As Boolean

    On Error Resume Next
    ' An input outside 1 to num gives False instead of an exception.
    Return soloButtons(input).isEnabled
  End Function
  Public Sub setSolo(ByVal i As Integer, ByVal val As Boolean)

    On Error Resume Next
    If val = True Then
      ' An index outside 1 to num is ignored without an error.
      soloButtons(i).enable()
    Else
      soloButtons(i).disable()
    End If
  End Sub
  Public Sub setInMute(ByVal i As Integer, ByVal val As Boolean)

    On Error Resume Next
    ' An index outside 1 to num is ignored without an error.
    If val = True Then
      inMuteButtons(i).enable()
    Else
      inMuteButtons(i).disable()
    End If
  End Sub

  Public Sub setOutMute(ByVal val As Boolean)

    On Error Resume Next
    If val = True Then
      outMuteButton.enable()
    Else
      outMuteButton.disable()
    End If

  End Sub
  ''' <summary>called when any Input controller value is changed.</summary>
  ''' <remarks></remarks>
  Private Sub inGainChangeHandler(ByVal sender As Object)

    ' Param codes for inParamChanged are 1 gain, 2 mute and 3 solo. outparamChanged uses 1 gain
    ' and 2 mute and carries no input number.
    On Error Resume Next
    'the param = 1 "gain"
    RaiseEvent inParamChanged(index, sender.tabindex, 1)

  End Sub
  ''' <summary>called when outputControler Values are changed.</summary>
  ''' <remarks></remarks>
  Private Sub outGainChangeHandler()

    On Error Resume Next
    'the input is always the main output
    RaiseEvent outparamChanged(index, 1)
  End Sub
  Private Sub soloChangeHandler(ByVal i As Integer)

    On Error Resume Next
    'the param = 3 "solo"
    RaiseEvent inParamChanged(index, i, 3)
  End Sub
  Private Sub inMuteChangeHandler(ByVal i As Integer)

    On Error Resume Next
    'the param = 2 "mute"
    RaiseEvent inParamChanged(index, i, 2)
  End Sub

  Private Sub outMuteChangeHandler()

    On Error Resume Next
    'the input is always the main output
    RaiseEvent outparamChanged(index, 2)
  End Sub
  ''' <summary>Retrieves the Index (name) of the mixer.</summary>
  ''' <returns>an Integer.</returns>
  ''' <remarks></remarks>
  Public Function getIndex() As Integer
    On Error Resume Next
    Return index
  End Function
  Public Sub show()

    On Error Resume Next
    ' The flag is set before the loop, so it reads True even if a control fails to show.
    visible = True
    For i As Integer = 1 To num
      inControllers(i).Show()
      inMuteButtons(i).show()
      soloButtons(i).show()
    Next i
    outController.Show()
    outMuteButton.show()
  End Sub
  Public Sub hide()

    On Error Resume Next
    visible = False
    For i As Integer = 1 To num
      inControllers(i).Hide()
      inMuteButtons(i).hide()
      soloButtons(i).hide()
    Next i
    outController.Hide()
    outMuteButton.hide()

  End Sub
  Public Event inParamChanged( _
   ByVal mixer As Integer, ByVal input As Integer, ByVal param As Integer)


  Public Event outparamChanged( _
    ByVal mixer As Integer, ByVal param As Integer)
End Class 'mixer
