''' <summary>
''' Channel strip made of one gain fader (a NewController with range -100 to 12 and a value box
''' above it) and a mute button, both placed directly on the given parent at the given position.
''' Changes to either are reported through one valueChanged event carrying the strip index and a
''' code: 1 for gain, 2 for mute.
''' </summary>
Public Class noiseControl
    '/////////// variables
    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private index As Integer
    Private name As String

    Private gain As DALTALIX.NewController
    Private mute As DALTALIX.activeButton
    Private WithEvents lab As New Label

    Private visible As Boolean

    '/////////// events
    Public Event valueChanged(ByVal index As Integer, ByVal param As Integer)

    '/////////// constructors

    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object, Optional ByVal _name As String = "noise")
        On Error Resume Next

        ' Stored before initializeComponents, which reads the position, the parent and the name.
        index = _index
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        par = _parent
        name = _name

        Call initializeComponents()
        Call show()
        visible = True

    End Sub

    Private Sub initializeComponents()
        On Error Resume Next
        mute = New activeButton(1, x_Pos, y_Pos + 250 + 10, par, 65, 30, False, True)
        mute.setName("Mute")
        AddHandler mute.clicked, AddressOf muteClickHandler
        mute.EnableActiveButton(False)

        gain = New NewController()
        gain.Parent = par
        gain.SetBounds(x_Pos, y_Pos, 65, 250)
        gain.MaxValue = 12
        gain.MinValue = -100
        gain.ShowValue = NewController.chooseText.Up
        gain.BorderWidth = 3
        gain.TickFrequency = 10
        gain.scrollHeight = 45
        gain.skeletonWidth = 10
        gain.Margin = New Padding(5)
        gain.PointZero = True

        gain.ShowLabel = True
        gain.Label.TextAlign = ContentAlignment.MiddleCenter
        gain.Name = name
        gain.Label.Font = New Font("Comic Sans MS", 10, FontStyle.Bold, GraphicsUnit.Point)
        gain.Label.ForeColor = Color.White
        gain.Label.BackColor = Color.Black

        gain.BackColor = Color.Black
        gain.TickColor = Color.White
        gain.skeletonColor = Color.DarkGray
        gain.SkeletonColorGraduation = True
        gain.scrollColor = Color.DarkGoldenrod
        gain.ScrollColorGraduation = True
        gain.TextBox.BackColor = par.backColor
        gain.zeroColor = Color.Red

        AddHandler gain.ValueChanged, AddressOf valueChangeHandler
    End Sub

    Public Sub EnableNoiseControl(ByVal Enable As Boolean)

        ' Uses NewController's own flag, which blocks dragging and value setting.
        gain.Enabled = Enable
        mute.EnableActiveButton(Enable)

    End Sub

    '/////////// public subs

    Public Sub show()
        On Error Resume Next
        visible = True
        gain.Show()
        mute.show()
        lab.Visible = True
    End Sub

    Public Sub hide()
        On Error Resume Next
        visible = False
        gain.Hide()
        mute.hide()
        lab.Visible = False
    End Sub
    ' set/get routines

    Public Function getGain() As Double
        On Error Resume Next
        ' The fader value, a whole number once set through the fader.
        Return (gain.Value)
    End Function

    Public Function getMute() As Boolean
        On Error Resume Next
        Return (mute.isEnabled())
    End Function

    Public Sub setGain(ByVal val As Double)
        On Error Resume Next
        ' Goes through the Value setter: rounded but not clamped, and no valueChanged is raised.
        gain.Value = val
    End Sub

    Public Sub setMute(ByVal val As Boolean)
        On Error Resume Next
        If (val = True) Then
            ' true maps to enabling the button, false to disabling it.
            mute.enable()
        Else
            mute.disable()
        End If
    End Sub

    '/////////// handlers

    Private Sub valueChangeHandler(ByVal dummy)
        On Error Resume Next
        ' Code 1 reports a gain change.
        RaiseEvent valueChanged(index, 1)
    End Sub

    Private Sub muteClickHandler(ByVal dummy As Integer)
        On Error Resume Next
        ' Code 2 reports a mute click.
        RaiseEvent valueChanged(index, 2)
    End Sub

End Class
