''' <summary>
''' Builds one input channel strip on a parent form: a sunken frame, a meter column, a vertical gain
''' fader from -100 to 12, a compressor and an equalizer to their right. The constructor stores the
''' position, builds every part and then shows it. The fader, compressor and equalizer are public
''' fields so that initializeInputControl can bind their change events. show and hide pass straight
''' through to the parts.
''' </summary>
Public Class inputControl

    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private index As Integer
    Private name As String
    Private visible As Boolean
    Private box1 As PictureBox
    Public gainControl As NewController
    Public vumetroColumn As vumetro
    Public compressor As compresorControl
    Public equalizer As eqControl

    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object)
        On Error Resume Next
        index = _index
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        par = _parent
        visible = True
        name = "Channel control"
        createComponents()
        Me.show()

    End Sub

    ''' <summary>
    ''' Has no error handler, so a failure in one call reaches the caller and skips the calls after
    ''' it. The meter column is not enabled or disabled here.
    ''' </summary>
    Public Sub EnableInputControl(ByVal Enable As Boolean)

        equalizer.EnableEqControl(Enable)
        compressor.EnableCompresorControl(Enable)
        gainControl.Enabled = Enable
    End Sub

    Private Sub createComponents()
        On Error Resume Next

        Me.box1 = New PictureBox
        ' The frame spans x_Pos - 4 to x_Pos + 118 and is 490 high. SendToBack keeps the fader and
        ' meter drawn above it.
        box1.SetBounds(x_Pos - 4, y_Pos, 122, 490)
        box1.Parent = par
        box1.BorderStyle = BorderStyle.Fixed3D
        box1.SendToBack()

        ' The fader is 60 wide and 480 high at x_Pos + 50, inside the frame and to the right of
        ' the meter.
        Me.gainControl = New NewController
        gainControl.TabIndex = index
        gainControl.Parent = par
        gainControl.SetBounds(x_Pos + 50, y_Pos + 5, 60, 480)
        gainControl.MaxValue = 12
        gainControl.MinValue = -100
        gainControl.ShowValue = NewController.chooseText.Up
        gainControl.BorderWidth = 3
        gainControl.TickFrequency = 10
        gainControl.scrollHeight = 60
        gainControl.skeletonWidth = 7
        gainControl.Margin = New Padding(5)
        gainControl.PointZero = True
        gainControl.BringToFront()
        gainControl.ShowLabel = True
        gainControl.Name = "Gain"
        gainControl.Label.TextAlign = ContentAlignment.MiddleCenter
        gainControl.Label.BackColor = Color.Black
        gainControl.Label.ForeColor = Color.White
        gainControl.Label.Font = New System.Drawing.Font("Times New Roman", 12, Drawing.FontStyle.Bold, GraphicsUnit.Point)
        gainControl.BackColor = Color.Black
        gainControl.TickColor = Color.White
        gainControl.skeletonColor = Color.DarkGray
        gainControl.SkeletonColorGraduation = True
        gainControl.scrollColor = Color.DarkGoldenrod
        gainControl.ScrollColorGraduation = True
        gainControl.TextBox.BackColor = par.backColor      'Solo el TextBox se dibuja sobre el color de fondo del form
        gainControl.zeroColor = System.Drawing.Color.Red

        ' The meter column sits at x_Pos + 5, left of the fader.
        Me.vumetroColumn = New vumetro(index, par, x_Pos + 5, y_Pos + 5, Color.Green, Color.Orange, Color.Red, 40, 24, True)
        Me.vumetroColumn.bringToFront()

        ' The compressor starts at x_Pos + 145 and the equalizer at x_Pos + 230, both beyond the
        ' frame's right edge.
        Me.compressor = New compresorControl(index, x_Pos + 145, y_Pos, par, 0, 2, 10, 100, 6, False)
        Me.equalizer = New eqControl(index, x_Pos + 230, y_Pos, par, 405, 280, True, "Trinca de equalizadores")

    End Sub


    ''' <summary>
    ''' If the equalizer call fails, Resume Next skips the Return and the function yields 0.
    ''' getEqTop behaves the same.
    ''' </summary>
    Public Function getEqLeft() As Integer
        On Error Resume Next
        Return equalizer.getLeft()

    End Function

    Public Function getEqTop() As Integer
        On Error Resume Next
        Return equalizer.getTop()

    End Function

    ''' <summary>
    ''' box1 is not part of show or hide, so the frame stays visible either way.
    ''' </summary>
    Public Sub show()
        On Error Resume Next
        Me.gainControl.Show()
        Me.vumetroColumn.show()
        Me.compressor.show()
        Me.equalizer.show()

    End Sub
    Public Sub hide()
        On Error Resume Next
        Me.gainControl.Hide()
        Me.vumetroColumn.hide()
        Me.compressor.hide()
        Me.equalizer.hide()
    End Sub


End Class
