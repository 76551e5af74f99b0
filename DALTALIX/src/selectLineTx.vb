''' <summary>
''' Builds the same kind of button column as selectLine, but its label shows a number from 1 to 8
''' derived from the line's index, and the buttons sit right under that label. Each Button and the
''' label start disabled, so clicks do nothing until EnableSelectLineTx(True) turns them on
''' together. Selection moves through buttonSelected, which ignores indexes outside 0 to num and
''' otherwise moves the highlight and raises selectionChange with this line's index. Most members
''' run under On Error Resume Next, so a failing statement is skipped rather than thrown.
''' </summary>
Public Class selectLineTx
    Private num As Integer                             'Number of buttons
    Private x_Pos, y_Pos As Integer                   'Position of buttons: x_Pos is the position of button#1
    Private par As Object
    Private distance As Integer                        'distance between different buttons
    Private btHeight, btWidth As Integer                 'size of buttons
    Private index As Integer
    Private name As String
    Private selection As Integer
    Private secondarySelection As Integer
    Private visible As Boolean
    Private font1, font2 As Font
    Private buttons(24) As selectButton
    Private sign As sign
    Public Sub New(ByVal _index As Integer, ByVal _numButtons As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, Optional ByVal _selected As Integer = 1, Optional ByVal _btWidth As Integer = 30, Optional ByVal _btHeight As Integer = 30, Optional ByVal _distance As Integer = 20, Optional ByVal _visible As Boolean = True, Optional ByVal _name As String = "Buttons line")
        ' Errors raised inside this constructor are skipped, not thrown, which is why each
        ' argument check switches that off before throwing.
        On Error Resume Next
        num = _numButtons
        selection = _selected
        If num <= 0 Or num > 24 Then                                'Initialization errors
            ' On Error GoTo 0 removes the resume handler so the ArgumentException propagates to
            ' the caller; the Exit Sub after it is never reached.
            On Error GoTo 0
            Throw New System.ArgumentException("Number of buttons must be between 1 and 24")
            Exit Sub
        End If
        If num < 24 Then
            For i As Integer = num + 1 To 24
                buttons(i) = Nothing
            Next
        End If
        ' Selection may be 0 because button 0 exists; for num = 8 the accepted range is 0 to 8.
        If selection < 0 Or selection > num Then
            On Error GoTo 0
            Throw New System.ArgumentException("Selection must be non-negative and not greater than number of buttons")
            Exit Sub
        End If
        name = _name
        index = _index
        x_Pos = _x
        y_Pos = _y
        par = _parent
        btHeight = _btHeight
        btWidth = _btWidth
        distance = _distance
        visible = _visible

        font1 = New Font("Times New Roman", 9, FontStyle.Regular, GraphicsUnit.Point)
        font2 = New Font("Times New Roman", 9, FontStyle.Bold, GraphicsUnit.Point)

        createLabel()                                              'Initialize number label
        createButtons()                                           'Create butons one by one with proper labels

    End Sub
    Public Sub EnableSelectLineTx(ByVal Enable As Boolean)
        On Error Resume Next
        ' Covers the buttons 0 to num, the sign and the label together; if one step fails it is
        ' skipped and the rest still run.
        For i As Integer = 0 To num
            buttons(i).EnableSelectButton(Enable)
        Next
        sign.Enabled = Enable
        lab.Enabled = Enable
    End Sub
    Private Sub createButtons()
        On Error Resume Next
        For i As Integer = 0 To num

            ' There is no sign band here, so buttons start 20 pixels below y_Pos; with the
            ' defaults 30 and 20, button 1 sits at y_Pos + 70.
            buttons(i) = New selectButton(i, x_Pos, y_Pos + 20 + i * (btHeight + distance), par, btWidth, btHeight, False, True)
            AddHandler buttons(i).selected, AddressOf buttonSelected
            ' The Button is disabled, so its clicks raise nothing until EnableSelectLineTx(True);
            ' the highlight set below is still drawn.
            buttons(i).EnableSelectButton(False)
        Next
        buttons(selection).enable()
    End Sub
    Private Sub createSign()
        On Error Resume Next
        sign = New sign(1, par, x_Pos + 6, y_Pos + 20 + 5, False, 10, 10, Color.Green, Color.Red, True)
        sign.Enabled = False
    End Sub
    Private Sub createLabel()
        On Error Resume Next
        lab = New Label
        lab.SetBounds(x_Pos, y_Pos, btWidth, 20)
        lab.Parent = par                                                    'Define parent
        lab.TextAlign = ContentAlignment.MiddleCenter
        ' Numbers lines within groups of eight: index 9 gives (8 Mod 8) + 1 = 1 and index 16 gives
        ' (15 Mod 8) + 1 = 8.
        lab.Text = (index - 1) Mod 8 + 1
        lab.Font = font1
        lab.Show()
        lab.Cursor = Cursors.Hand
        lab.Enabled = False
    End Sub
    Public Function getSelection() As Integer
        On Error Resume Next
        Return selection
    End Function
    Public Sub setSelection(ByVal s As Integer)
        On Error Resume Next
        buttonSelected(s)
    End Sub
    Public Sub signalOn()
        On Error Resume Next
        sign.activate()
    End Sub
    Public Sub signalOff()
        On Error Resume Next
        sign.deactivate()
    End Sub
    Private Sub buttonSelected(ByVal i As Integer)
        On Error Resume Next
        ' Only 0 to num are buttons; anything else leaves the selection as it is.
        If i < 0 Or i > num Then Exit Sub
        buttons(selection).disable()                         'all subclasses of selectButton will be disabled directly here
        buttons(i).enable()
        selection = i
        RaiseEvent selectionChange(index)                'the index of the complex line (local index used by the main form) is passed to the main form
    End Sub
    Public Function getButton(ByVal i As Integer) As selectButton
        On Error Resume Next
        Return buttons(i)
    End Function
    Public Sub show()
        On Error Resume Next
        visible = True
        For i As Integer = 0 To num
            buttons(i).show()
        Next
        lab.Visible = True
        sign.Show()
    End Sub
    Public Sub hide()
        On Error Resume Next
        visible = False
        For i As Integer = 0 To num
            buttons(i).hide()
        Next
        lab.Visible = False
        sign.Hide()
    End Sub
    Public Event selectionChange(ByVal i As Integer)
    Private WithEvents lab As New Label
    Private Sub lab_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lab.Click
        On Error Resume Next
        showPanel(index + 22)
    End Sub
    Private Sub lab_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lab.MouseLeave
        On Error Resume Next
        If index > 0 And index <= 8 Then
            ' The hover bold stays while outControlForms(index) is visible and is removed only
            ' once it is hidden; indexes outside 1 to 8 get no hover change.
            If outControlForms(index).Visible = False Then
                lab.Font = font1
            End If
        End If
    End Sub
    Private Sub lab_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lab.MouseMove
        On Error Resume Next
        If index > 0 And index <= 8 Then
            lab.Font = font2
        End If
    End Sub
    Public Sub activateLabel()
        lab.Font = font2
    End Sub
    Public Sub deactivateLabel()
        lab.Font = font1
    End Sub
End Class
