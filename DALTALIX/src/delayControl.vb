''' <summary>
''' A framed setting box with a Bypass button, a delay field in ms and two labels, all placed on the
''' parent at offsets from x_Pos and y_Pos. Input starts disabled until EnableDelayControl(True).
''' </summary>
Public Class delayControl
    Private par As Object
    Private x_Pos, y_Pos As Integer
    Private index As Integer
    Private name As String

    Private visible As Boolean

    Private titleLabel, unitsLabel As Label
    Private box As PictureBox

    Private WithEvents delay As NumericUpDown
    Private bypass As activeButton

    ''' <summary>
    ''' Position and parent are stored before initializeComponents runs, because every child control
    ''' is placed at offsets from x_Pos and y_Pos on par.
    ''' </summary>
    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object, Optional ByVal _name As String = "delay")
        On Error Resume Next
        index = _index
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        par = _parent
        name = _name
        initializeComponents()
        visible = True
    End Sub

    Private Sub initializeComponents()
        On Error Resume Next
        createBox()

        bypass = New activeButton(1, x_Pos + 20, y_Pos + 55, par, 50, 25, False, True)
        bypass.setName("Bypass")
        bypass.bringToFront()
        AddHandler bypass.clicked, AddressOf bypassClicked
        bypass.EnableActiveButton(False)

        delay = New NumericUpDown
        delay.Minimum = 0
        delay.Maximum = 5
        delay.Increment = 1
        delay.DecimalPlaces = 0
        delay.SetBounds(x_Pos + 10, y_Pos + 95, 50, 15)
        delay.Parent = par
        delay.BringToFront()
        delay.Enabled = False

        titleLabel = New Label
        titleLabel.SetBounds(x_Pos + 10, y_Pos + 5, 70, 40)
        titleLabel.Parent = par
        titleLabel.TextAlign = ContentAlignment.MiddleCenter
        titleLabel.Text = "Delay"
        titleLabel.BringToFront()
        Dim mf As Font
        mf = New Font("Times New Roman", 12, FontStyle.Bold, GraphicsUnit.Point)
        titleLabel.Font = mf

        unitsLabel = New Label
        unitsLabel.SetBounds(x_Pos + 60, y_Pos + 95, 25, 20)
        unitsLabel.Parent = par
        unitsLabel.TextAlign = ContentAlignment.MiddleCenter
        unitsLabel.Show()
        unitsLabel.BringToFront()
        unitsLabel.Text = "ms"
        unitsLabel.Font = New Font("Times New Roman", 9, FontStyle.Regular, GraphicsUnit.Point)
    End Sub

    ''' <summary>
    ''' Turns the delay field and the Bypass button on or off together; both start disabled after
    ''' construction.
    ''' </summary>
    Public Sub EnableDelayControl(ByVal Enable As Boolean)
        delay.Enabled = Enable
        bypass.EnableActiveButton(Enable)

    End Sub

    Private Sub createBox()
        On Error Resume Next
        box = New PictureBox
        ' The 90 by 130 frame encloses the children, such as the delay field at x_Pos + 10, y_Pos
        ' + 95, so it is sent to the back behind them.
        box.SetBounds(x_Pos, y_Pos, 90, 130)
        box.Parent = par
        box.BorderStyle = BorderStyle.Fixed3D
        box.SendToBack()
    End Sub

    Public Sub show()
        On Error Resume Next
        visible = True
        bypass.show()
        delay.Visible = True
        box.Visible = True
        titleLabel.Visible = True
        unitsLabel.Visible = True
    End Sub

    Public Sub hide()
        On Error Resume Next
        visible = False
        bypass.hide()
        delay.Visible = False
        box.Visible = False
        titleLabel.Visible = False
        unitsLabel.Visible = False
    End Sub

    Public Function getDelay() As Double
        On Error Resume Next
        ' NumericUpDown holds a Decimal, so the value is converted to Double for callers.
        getDelay = CDbl(delay.Value)
    End Function

    Public Function getBypass() As Boolean
        On Error Resume Next
        ' The bypass setting is read from the button's own enabled state.
        getBypass = bypass.isEnabled()
    End Function

    Public Sub setDelay(ByVal val As Double)
        On Error Resume Next
        ' The field accepts 0 to 5. An out-of-range value raises an error that is skipped, so the
        ' value stays unchanged. A changed value also raises paramChanged(index, 1).
        delay.Value = val
    End Sub

    Public Sub setBypass(ByVal val As Boolean)
        On Error Resume Next
        If val Then
            bypass.enable()
        Else
            bypass.disable()
        End If
    End Sub

    Private Sub delay_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles delay.ValueChanged
        On Error Resume Next
        RaiseEvent paramChanged(index, 1)
    End Sub

    ''' <summary>
    ''' The integer from activeButton's clicked event is ignored; only this control's index is
    ''' reported.
    ''' </summary>
    Private Sub bypassClicked(ByVal dummy As Integer)
        On Error Resume Next
        RaiseEvent paramChanged(index, 2)
    End Sub

    ''' <summary>
    ''' index identifies this control to a shared handler; param is 1 for a delay change and 2 for a
    ''' Bypass click.
    ''' </summary>
    Public Event paramChanged(ByVal index As Integer, ByVal param As Integer)
End Class
