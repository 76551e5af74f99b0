''' <summary>
''' An abstract base for one channel control: a trackbar with "+", blank reset and "-" buttons below
''' it, a value text box and a "dB" label on top, all placed on the parent held in par, optionally
''' framed by a sunken PictureBox. Subclasses must set par, index, the position and size fields, min
''' and max before calling the create methods, because each method reads those fields once when
''' laying out. The "+" and "-" buttons move the slider one unit within min..max. Focus on any part
''' raises gotFocus with index, while show and hide toggle every part together and record the state
''' that drawBox follows. Every member runs under On Error Resume Next, so failures are silently
''' skipped.
''' </summary>
Public MustInherit Class controller
    Protected index As Integer = 0

    Protected max As Double = 0
    Protected min As Double = 0
    Protected vmin As Double = 0
    Protected vmax As Double = 0
    Protected slWidth As Integer = 0
    Protected slHeight As Integer = 0
    Protected smallStep As Double
    Protected smallStepPieces As Integer
    Protected mediumstep As Double
    Protected mediumStepPieces As Integer
    Protected largeStep As Double
    Protected largeStepPieces As Integer

    Protected x_Pos As Integer
    Protected y_Pos As Integer
    Protected par As Object

    Protected btHeight As Integer
    Protected rtHeight As Integer

    Protected boxed As Boolean
    Protected box As New PictureBox
    Protected visible As Boolean

    Protected WithEvents slider As New TrackBar
    Protected WithEvents btInc As New Button
    Protected WithEvents btDec As New Button
    Protected WithEvents btReset As New Button
    Protected lab As New Label
    Protected WithEvents valText As New TextBox
    Protected val As Double = 0

    ''' <summary>
    ''' A derived class cannot raise a base-class event directly, so subclasses call this to raise
    ''' valueChanged tagged with this controller's index.
    ''' </summary>
    Protected Sub raiseEventValChange()
        On Error Resume Next
        RaiseEvent valueChanged(index)
    End Sub

    Public Event valueChanged(ByVal i As Integer)

    Protected Sub createBox()
        On Error Resume Next
        box = New PictureBox
        ' The frame starts 5 px above the text box row and is tall enough for the slider, both
        ' step buttons, the reset button, the gaps and 30 px for the top row; its width never
        ' drops below 40, so slWidth 20 gives a 40 px frame.
        box.SetBounds(x_Pos, y_Pos - 5, Math.Max(slWidth + 10, 40), slHeight + (2 * btHeight) + rtHeight + 3 + 2 + 30)
        box.Parent = par
        ' Sending the frame to the back keeps the other controls drawn on top of it.
        box.SendToBack()
        box.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Public Sub drawBox(ByVal draw As Boolean)
        On Error Resume Next
        If draw Then
            ' One box per controller: a later call reuses the one already on the parent.
            If box.Parent Is Nothing Then createBox()
            If visible Then
                ' The box's visibility follows the current show/hide state.
                box.Visible = True
            Else
                box.Visible = False
            End If
        End If
    End Sub

    Protected Sub createButtons()
        On Error Resume Next
        Dim buttonFont As Font = New Font("Times New Roman", 13, FontStyle.Bold, GraphicsUnit.Point)

        btInc.Parent = CType(par, System.Windows.Forms.Control)
        btDec.Parent = CType(par, System.Windows.Forms.Control)

        ' The "+" button starts 26 px below the slider's top-row offset; reset follows 1 px under
        ' it and "-" 1 px under reset, e.g. y_Pos 0, slHeight 100, btHeight 25, rtHeight 10 gives
        ' "+" at 126, reset at 152 and "-" at 163.
        btInc.SetBounds(x_Pos + 6, y_Pos + slHeight + 20 + 3 + 3, slWidth, btHeight)
        btDec.SetBounds(x_Pos + 6, y_Pos + slHeight + 20 + 3 + 3 + 2 + rtHeight + btHeight, slWidth, btHeight)
        btInc.Text = "+"
        btDec.Text = "-"
        btInc.TextAlign = ContentAlignment.MiddleCenter
        btDec.TextAlign = ContentAlignment.MiddleCenter
        btInc.Font = buttonFont
        btDec.Font = buttonFont


        btReset.Parent = CType(par, System.Windows.Forms.Control)
        btReset.SetBounds(x_Pos + 6, y_Pos + slHeight + 20 + 3 + 3 + 1 + btHeight, slWidth, rtHeight)
        btReset.Text = ""
    End Sub

    Protected Sub createLabel()
        On Error Resume Next
        ' The label is a 15 px strip at the right end of the slider's width, in the same row as
        ' the text box.
        lab.SetBounds(x_Pos + slWidth - 15, y_Pos, 15, 20)
        lab.Text = "dB"
        lab.TextAlign = ContentAlignment.MiddleCenter
        lab.Parent = CType(par, System.Windows.Forms.Control)
    End Sub

    Protected Sub createValText()
        On Error Resume Next
        valText.SetBounds(slWidth / 2 - 30, y_Pos, Math.Min(slWidth - 4, 50), 20)
        ' Wide sliders get a fixed 50 px box centred on them (slWidth 80 puts it at x_Pos+15);
        ' narrow ones get a box that spans the slider's width plus a few pixels.
        If slWidth > 50 Then
            valText.SetBounds(x_Pos + slWidth / 2 - 25, y_Pos, 50, 20)
        Else
            valText.SetBounds(x_Pos + 2, y_Pos, slWidth + 6, 20)

        End If

        valText.Text = val
        valText.TextAlign = HorizontalAlignment.Center
        valText.Parent = CType(par, System.Windows.Forms.Control)
        ' MaxLength limits only what the user types; the value assigned above is not cut.
        valText.MaxLength = 5
    End Sub

    Protected Sub increase()
        On Error Resume Next
        ' Steps by one while more than one unit below max, otherwise snaps to max, so the slider
        ' never passes max; at max nothing changes.
        If (slider.Value < max - 1) Then
            slider.Value = slider.Value + 1
        ElseIf slider.Value < max Then
            slider.Value = max
        End If
    End Sub

    Protected Sub decrease()
        On Error Resume Next
        ' Mirrors increase: steps down by one or snaps to min, never passing below it.
        If (slider.Value > min + 1) Then
            slider.Value = slider.Value - 1
        ElseIf slider.Value > min Then
            slider.Value = min
        End If
    End Sub

    Protected Sub btInc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btInc.Click
        On Error Resume Next
        increase()
    End Sub

    Protected Sub btDec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDec.Click
        On Error Resume Next
        decrease()
    End Sub

    ''' <summary>
    ''' Returns the stored val field, not the slider's current position.
    ''' </summary>
    Public Function getValue() As Double
        On Error Resume Next
        getValue = val
    End Function

    Public Function getIndex() As Integer
        On Error Resume Next
        getIndex = index
    End Function

    Public Sub show()
        On Error Resume Next
        btInc.Visible = True
        btDec.Visible = True
        btReset.Visible = True
        valText.Visible = True
        slider.Visible = True
        box.Visible = True
        lab.Visible = True
        ' drawBox reads this flag, so a frame created later matches the current show/hide state.
        visible = True
    End Sub

    Public Sub hide()
        On Error Resume Next
        btInc.Visible = False
        btDec.Visible = False
        btReset.Visible = False
        valText.Visible = False
        slider.Visible = False
        box.Visible = False
        lab.Visible = False
        visible = False
    End Sub

    ''' <summary>
    ''' All five focus handlers below raise this with the same index, so listeners learn which
    ''' controller took focus but not which part.
    ''' </summary>
    Public Event gotFocus(ByVal index As Integer)

    Private Sub btDec_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDec.GotFocus
        On Error Resume Next
        RaiseEvent gotFocus(index)
    End Sub

    Private Sub btInc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btInc.GotFocus
        On Error Resume Next
        RaiseEvent gotFocus(index)
    End Sub

    Private Sub btReset_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btReset.GotFocus
        On Error Resume Next
        RaiseEvent gotFocus(index)
    End Sub

    Private Sub slider_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles slider.GotFocus
        On Error Resume Next
        RaiseEvent gotFocus(index)
    End Sub

    Private Sub textClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles valText.GotFocus
        On Error Resume Next
        RaiseEvent gotFocus(index)
    End Sub
End Class
