' Builds a tone channel strip from a mute button and a vertical NewController slider, both placed
' directly on the parent control. The constructor stores the range and position, builds both
' controls disabled, and then shows or hides them. EnableTonoControl switches both on or off
' together. A slider change and a mute click both raise paramChanged with the strip's index and a
' paramTono code, so a single listener can tell which part changed.
Imports System.Drawing

Public Class tonoControl

    Private num As Integer = 2
    Private slHeight As Integer
    Private slWidth As Integer
    Private x_Pos As Integer       'coordenadas arriba a la izquiera 
    Private y_Pos As Integer        'coordenadas de escala
    Private par As Object      'objeto al que pertenese
    Private distance As Integer    'distancio con respecto a cada bk. Solo util para bks
    Private max As Integer   'max valor del slider
    Private min As Integer   'min valor del slider
    Private btHeight As Integer
    Private smallStepPieces As Integer
    Private mediumStepPieces As Integer
    Private largeStepPieces As Integer

    Private name As String
    Private index As Integer
    Private visible As Boolean

    Private Const MUTELABEL As String = "M"
    Private inputController As linController
    Private tonoController As NewController
    Private inputMuteButton As activeButton
    Private tonoMuteButton As activeButton
    Private inputLabel As Label
    Private tonoLabel As Label

    ''' <summary>
    ''' The Double parameters are stored in Integer fields and get rounded. With the defaults, the
    ''' step pieces become 4480/4 = 1120, 40/4 = 10 and 112/4 = 28.
    ''' </summary>
    Public Sub New(ByVal _index As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, Optional ByVal _min As Double = -100, Optional ByVal _max As Double = 0, Optional ByVal _distance As Integer = 5, Optional ByVal _slHeight As Integer = 100, Optional ByVal _slWidth As Integer = 35, Optional ByVal _btHeight As Integer = 25, Optional ByVal _smallStepPieces As Double = 4480.0 / 4.0, Optional ByVal _mediumStepPieces As Double = 40.0 / 4.0, Optional ByVal _largeStepPieces As Double = 112.0 / 4.0, Optional ByVal _name As String = "Tono Controller", Optional ByVal _visible As Boolean = True)

        On Error Resume Next

        index = _index
        max = _max
        min = _min
        slHeight = _slHeight
        slWidth = _slWidth
        btHeight = _btHeight
        smallStepPieces = _smallStepPieces
        mediumStepPieces = _mediumStepPieces
        largeStepPieces = _largeStepPieces
        ' The mute button sits at this top-left point, and the slider starts 30 px below it with a
        ' size of 50 by 250.
        x_Pos = _x
        y_Pos = _y
        par = _parent
        distance = _distance
        visible = _visible
        name = _name

        ' The controls must exist before show or hide runs, because both of those touch the slider
        ' and the button.
        Me.initializeComponents()

        If visible Then
            Me.show()
        Else
            Me.hide()
        End If

    End Sub

    Public Sub EnableTonoControl(ByVal Enable As Boolean)
        On Error Resume Next
        If Not (Me.tonoMuteButton Is Nothing) Then 'Caso en que ya no hay linea configurada. (salida sin enlace)
            ' The button and the slider are enabled or disabled as a pair.
            Me.tonoMuteButton.EnableActiveButton(Enable)
            Me.tonoController.Enabled = Enable
        End If
    End Sub
    Private Sub initializeComponents()

        On Error Resume Next

        Me.tonoMuteButton = New activeButton(1, Me.x_Pos, Me.y_Pos, Me.par, 50, 20, False, True)

        Me.tonoMuteButton.setName(MUTELABEL)
        AddHandler Me.tonoMuteButton.clicked, AddressOf Me.tonoMuteChangeHandler
        Me.tonoMuteButton.EnableActiveButton(False)

        Me.tonoController = New NewController
        Me.tonoController.Parent = Me.par
        Me.tonoController.SetBounds(x_Pos, y_Pos + 30, 50, 250)

        Me.tonoController.MaxValue = Me.max
        Me.tonoController.MinValue = Me.min

        Me.tonoController.ShowValue = NewController.chooseText.Up
        Me.tonoController.BorderWidth = 0
        Me.tonoController.TickFrequency = 10
        Me.tonoController.scrollHeight = 45
        Me.tonoController.skeletonWidth = 10
        Me.tonoController.Margin = New Padding(5)
        Me.tonoController.PointZero = True

        Me.tonoController.BackColor = Color.Black
        Me.tonoController.TickColor = Color.White
        Me.tonoController.skeletonColor = Color.DarkGray
        Me.tonoController.SkeletonColorGraduation = True

        Me.tonoController.scrollColor = Color.DarkGoldenrod
        Me.tonoController.ScrollColorGraduation = True

        Me.tonoController.TextBox.BackColor = Me.par.backColor
        Me.tonoController.zeroColor = Color.Red
        AddHandler Me.tonoController.ValueChanged, AddressOf Me.tonoGainChangeHandler

        Me.tonoController.Enabled = False

    End Sub


    Public Function getInputController() As linController
        On Error Resume Next
        Return Me.inputController
    End Function

    Public Function getInputMute() As Boolean
        On Error Resume Next
        Return Me.inputMuteButton.isEnabled
    End Function

    Public Function getTonoController() As NewController
        On Error Resume Next
        Return Me.tonoController
    End Function

    ''' <summary>
    ''' The mute state is the button's isEnabled, which setTonoMute drives through enable and
    ''' disable. Enabled means muted.
    ''' </summary>
    Public Function getTonoMute() As Boolean
        On Error Resume Next
        Return Me.tonoMuteButton.isEnabled
    End Function

    Public Function getIndex() As Integer
        On Error Resume Next
        Return Me.index
    End Function

    Public Sub setTonoMute(ByVal val As Boolean)
        On Error Resume Next
        ' True calls enable and False calls disable on the button. Whether this also fires
        ' clicked, and so paramChanged, depends on activeButton.
        If val Then
            Me.tonoMuteButton.enable()
        Else
            Me.tonoMuteButton.disable()
        End If
    End Sub

    Public Sub setLabel(ByVal i As Integer, ByVal newName As String)
        On Error Resume Next
        ' 1 selects the tone label and 2 the input label. Any other value is ignored.
        If i = 1 Then
            Me.tonoLabel.Text = newName
        ElseIf i = 2 Then
            Me.inputLabel.Text = newName
        End If

    End Sub

    Private Sub tonoGainChangeHandler()
        On Error Resume Next
        ' Both handlers send the same index and differ only in param: 2 for a gain change and 4
        ' for a mute change.
        RaiseEvent paramChanged(index, paramTono.gain)
    End Sub

    Private Sub tonoMuteChangeHandler()
        On Error Resume Next
        RaiseEvent paramChanged(index, paramTono.mute)
    End Sub

    Public Event paramChanged(ByVal tono As Integer, ByVal param As Integer)

    ''' <summary>
    ''' The param values paramChanged reports, as eventHandlers.tonoParamChanged reads them.
    ''' </summary>
    Public Enum paramTono
        gain = 2
        mute = 4
    End Enum
    Public Sub show()
        On Error Resume Next
        ' The visible field records the last show or hide call.
        visible = True
        Me.tonoController.Show()
        Me.tonoMuteButton.show()

    End Sub


    Public Sub hide()
        On Error Resume Next
        visible = False
        Me.tonoController.Hide()
        Me.tonoMuteButton.hide()
    End Sub

End Class
