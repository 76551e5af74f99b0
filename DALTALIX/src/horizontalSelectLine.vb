''' <summary>
''' Draws a row of selectButton controls on a parent and keeps exactly one of them selected. Each
''' button's selected event goes to buttonSelected, which turns off the old button, turns on the new
''' one, stores the choice and raises selectionChange. setSelection goes through the same path. The
''' constructor validates its arguments, then builds the buttons, then builds the sign that signalOn
''' and signalOff drive. show, hide and EnableHorizontalSelectLine walk the same index range, 0
''' through num, that createButtons filled.
''' </summary>
Public Class horizontalSelectLine


#Region "Private member variables and properties"
    Private num As Integer  'Number of buttons in the line
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private par As Object
    Private distance As Integer
    Private btHeight As Integer
    Private btWidth As Integer
    Private index As Integer
    Private name As String
    Private selection As Integer
    Private visible As Boolean
    Private font1 As Font
    Private font2 As Font
    ''' <summary>
    ''' Has slots 0 to 64. Every loop here runs from 0 to num, so the range check on num is what
    ''' keeps them inside the array.
    ''' </summary>
    Private buttons(64) As selectButton
    Private sign As sign
    Private WithEvents lab As New Label

#End Region

#Region "Constructor"

    Public Sub New(ByVal _index As Integer, ByVal _numButtons As Integer, ByVal _x As Integer, ByVal _y As Integer, _
                    ByVal _parent As Object, Optional ByVal _selected As Integer = 1, Optional ByVal _btWidth As Integer = 30, _
                    Optional ByVal _btHeight As Integer = 30, Optional ByVal _distance As Integer = 20, _
                    Optional ByVal _visible As Boolean = True, Optional ByVal _name As String = "Buttons line")
        ' Resume Next silently skips failing steps. Both range checks switch it off with On Error
        ' GoTo 0 just before throwing, so the ArgumentException reaches the caller.
        On Error Resume Next


        num = _numButtons
        selection = _selected

        ' Accepted counts are 1 to 64. For example, 0 or 65 throws here.
        If (num <= 0) Or (num > 64) Then
            Dim ex As New ArgumentException("Number of buttons must be between 1 and 64")
            On Error GoTo 0
            Throw ex
            Exit Sub
        ElseIf (num < 64) Then
            Dim i As Integer
            For i = num + 1 To 64
                buttons(i) = Nothing
            Next
        End If

        ' Selection may be 0 through num, which matches the button indexes createButtons builds.
        ' num + 1 or -1 throws.
        If selection < 0 Or selection > num Then
            Dim ex As New ArgumentException("Selection must be non-negative and not greater than number of buttons")
            On Error GoTo 0
            Throw ex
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
        font1 = New Font("Times New Roman", 10, FontStyle.Regular, GraphicsUnit.Point)
        font2 = New Font("Times New Roman", 10, FontStyle.Bold, GraphicsUnit.Point)

        createButtons()
        ' The signal light that signalOn, signalOff and EnableHorizontalSelectLine use.
        createSign()

    End Sub

#End Region

#Region "Shared subroutines"

    Public Sub EnableHorizontalSelectLine(ByVal Enable As Boolean)
        On Error Resume Next
        Dim i As Integer

        For i = 0 To num
            buttons(i).EnableSelectButton(Enable)
        Next

        Me.sign.Enabled = Enable

    End Sub

    Private Sub createButtons()
        On Error Resume Next
        Dim i As Integer

        For i = 0 To num
            ' Buttons sit one width plus gap apart, with button 1 at x_Pos. With width 30 and
            ' distance 20, button 3 lands at x_Pos + 100 and button 0 at x_Pos - 50.
            buttons(i) = New selectButton(i, x_Pos + (i - 1) * (btWidth + distance), y_Pos, par, btWidth, btHeight, False, True)
            ' Every button reports to the same handler, passing its own index, which
            ' buttonSelected then uses as the new selection.
            AddHandler buttons(i).selected, AddressOf buttonSelected
            Me.buttons(i).EnableSelectButton(False)
        Next

        ' Every button starts switched off, and only the initial selection is turned on.
        buttons(selection).enable()

    End Sub

    Private Sub createSign()
        On Error Resume Next
        ' The sign is a 10 by 10 light placed 6 right of x_Pos and 25 below y_Pos.
        sign = New sign(1, par, x_Pos + 6, y_Pos + 20 + 5, False, 10, 10, Color.Green, Color.Red, True)


    End Sub

    Private Sub createLabel()
        On Error Resume Next


        lab = New Label
        ' The label is as wide as one button and 20 high, placed at the line's top-left corner.
        lab.SetBounds(x_Pos, y_Pos, btWidth, 20)
        lab.Parent = par
        lab.TextAlign = ContentAlignment.MiddleCenter
        lab.Text = name
        Dim f As New System.Drawing.Font("Times new roman", 11, FontStyle.Bold, GraphicsUnit.Point)
        lab.Font = font1
        lab.Show()
        lab.Cursor = Cursors.Hand


    End Sub

    Public Function getSelection() As Integer
        On Error Resume Next
        Return selection
    End Function

    Public Sub setSelection(ByVal s As Integer)
        On Error Resume Next

        ' Uses the click path, so a change made from code also raises selectionChange.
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
    ''' <summary>
    ''' The old button is turned off before the new one is turned on. If i already equals selection,
    ''' the same button is disabled and then re-enabled. The event carries this line's index, not
    ''' the button number, so listeners read the new value with getSelection.
    ''' </summary>
    Private Sub buttonSelected(ByVal i As Integer)
        On Error Resume Next
        buttons(selection).disable()
        buttons(i).enable()
        selection = i
        RaiseEvent selectionChange(index)

    End Sub

    Public Sub show()
        On Error Resume Next
        ' Only the buttons are shown here; the sign and the label keep their current state.
        visible = True
        Dim i As Integer

        For i = 0 To num
            buttons(i).show()
        Next

    End Sub

    Public Sub hide()
        On Error Resume Next
        visible = False
        Dim i As Integer
        For i = 0 To num
            buttons(i).hide()
        Next

    End Sub

#End Region

#Region "Events"

    Public Event selectionChange(ByVal i As Integer)
#End Region

#Region "Private flickering label and its mouse click event"

    ''' <summary>
    ''' Bold font2 marks the label as active. deactivateLabel restores the regular font1.
    ''' </summary>
    Public Sub activateLabel()
        On Error Resume Next

        lab.Font = font2

    End Sub

    Public Sub deactivateLabel()
        On Error Resume Next

        lab.Font = font1


    End Sub


#End Region


End Class
