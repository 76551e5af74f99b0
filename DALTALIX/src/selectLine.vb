''' <summary>
''' Builds a vertical column of a name label, a small round status sign and num + 1 selectButton
''' objects numbered 0 to num, and keeps one of them highlighted as the current selection. A click
''' on an unhighlighted button reaches buttonSelected through the selected event, and setSelection
''' takes the same path from code. buttonSelected moves the highlight and raises selectionChange
''' carrying this line's own index rather than the button number, so the owner reads the new value
''' back with getSelection.
''' </summary>
Public Class selectLine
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
    ''' <summary>
    ''' Indexes 0 to 24 give room for the 24-button maximum plus button 0.
    ''' </summary>
    Private buttons(24) As selectButton
    Private sign As sign
    Public Sub New(ByVal _index As Integer, ByVal _numButtons As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, Optional ByVal _selected As Integer = 1, Optional ByVal _btWidth As Integer = 30, Optional ByVal _btHeight As Integer = 30, Optional ByVal _distance As Integer = 20, Optional ByVal _visible As Boolean = True, Optional ByVal _name As String = "Buttons line")
        num = _numButtons
        selection = _selected
        ' Valid counts are 1 to 24; because buttons run from 0 to num, num = 24 fills the whole
        ' array.
        If num <= 0 Or num > 24 Then                                'Initialization errors
            Throw New System.ArgumentException("Number of buttons must be between 1 and 24")
        End If
        If num < 24 Then
            For i As Integer = num + 1 To 24
                buttons(i) = Nothing
            Next
        End If
        ' Selection 0 is allowed since button 0 exists; for num = 3 the valid range is 0 to 3.
        If selection < 0 Or selection > num Then
            Throw New System.ArgumentException("Selection must be non-negative and not greater than number of buttons")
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

        ' The fonts must exist before createLabel, which applies font1; the label sits at y_Pos,
        ' 20 high, and the sign occupies the band just below it.
        createLabel()                                              'Initialize name label
        createSign()                                               'Create the circular sign
        createButtons()                                           'Create butons one by one with proper labels

    End Sub
    Private Sub createButtons()
        For i As Integer = 0 To num
            ' Each button drops 35 pixels below y_Pos to clear the label and sign, then one button
            ' height plus spacing per step; with the defaults 30 and 20, button 0 is at y_Pos + 35
            ' and button 2 at y_Pos + 135.
            buttons(i) = New selectButton(i, x_Pos, y_Pos + 20 + 15 + i * (btHeight + distance), par, btWidth, btHeight, False, True)
            AddHandler buttons(i).selected, AddressOf buttonSelected
        Next
        ' Highlights the starting choice directly with enable, so no selectionChange fires during
        ' construction.
        buttons(selection).enable()
    End Sub
    Private Sub createSign()
        ' A 10 by 10 circle at x_Pos + 6, y_Pos + 25 that starts inactive, so it shows Red until
        ' signalOn turns it Green.
        sign = New sign(1, par, x_Pos + 6, y_Pos + 20 + 5, False, 10, 10, Color.Green, Color.Red, True)
    End Sub
    Private Sub createLabel()
        lab = New Label
        lab.SetBounds(x_Pos, y_Pos, btWidth, 20)
        lab.Parent = par                                                    'Define parent
        lab.TextAlign = ContentAlignment.MiddleCenter
        lab.Text = name
        Dim f As New Font("Times new roman", 11, FontStyle.Bold, GraphicsUnit.Point)
        lab.Font = font1
        lab.Show()
        lab.Cursor = Cursors.Hand
    End Sub
    Public Function getSelection() As Integer
        Return selection
    End Function
    Public Sub setSelection(ByVal s As Integer)
        buttonSelected(s)
    End Sub
    Public Sub signalOn()
        sign.activate()
    End Sub
    Public Sub signalOff()
        sign.deactivate()
    End Sub
    Private Sub buttonSelected(ByVal i As Integer)
        ' The old choice is un-highlighted first, so selecting the same index again still ends
        ' with it highlighted and still raises selectionChange.
        buttons(selection).disable()                         'all subclasses of selectButton will be disabled directly here
        Try
            buttons(i).enable()
        Catch ex As Exception
            MsgBox(i)
            ' No such button: the current selection stays, picked as before.
            buttons(selection).enable()
            Return
        End Try
        selection = i
        RaiseEvent selectionChange(index)                'the index of the complex line (local index used by the main form) is passed to the main form
    End Sub
    Public Function getButton(ByVal i As Integer) As selectButton
        Return buttons(i)
    End Function
    Public Sub show()
        visible = True
        For i As Integer = 0 To num
            buttons(i).show()
        Next
        lab.Visible = True
        sign.Show()
    End Sub
    Public Sub hide()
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
        showPanel(index + 22)
    End Sub
    ''' <summary>
    ''' For indexes 1 to 8 the bold set on hover is removed only when outControlForms(index) is
    ''' hidden, so the label stays bold while that form is open.
    ''' </summary>
    Private Sub lab_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lab.MouseLeave
        Dim i As Integer
        If index > 0 And index <= 8 Then
            If outControlForms(index).Visible = False Then
                lab.Font = font1
            End If
        ElseIf index > 8 And index <= 16 Then
            If bundlesControlForm.Visible = False Then
                For i = 9 To 16

                Next
            End If
        End If
    End Sub
    Private Sub lab_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lab.MouseMove
        Dim i As Integer
        If index > 0 And index <= 8 Then
            lab.Font = font2
        ElseIf index > 8 And index <= 16 Then
                For i = 9 To 16

                Next
        End If
    End Sub
    Public Sub activateLabel()
        lab.Font = font2
    End Sub
    Public Sub deactivateLabel()
        lab.Font = font1
    End Sub
End Class
