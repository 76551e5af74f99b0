''' <summary>
''' Builds a routing grid of up to 16 rows with up to 64 buttons each, and places it directly on the
''' given parent, together with a caption for each row and two header rows of column labels. Each
''' row is a horizontalSelectLine. Its selectionChange event goes to selectionChanged, which first
''' clears every other row that holds the same nonzero choice and then raises change with this
''' matrix's index and the row number. Rows are created disabled, so EnableIvertRoutingMatrix(True)
''' must be called before they accept input. Every array is used from index 1, and slot 0 is left
''' empty.
''' </summary>
Public Class invertRoutingMatrix

    Private numLines As Integer 'number of lines

    Private numButtonsPerLine As Integer 'number of buttons per line (max of 64)

    Private x_Pos As Integer 'x position of the matrix
    Private y_Pos As Integer 'y position of the matrix

    Private par As Object 'object that contains the panel
    Private x_distance As Integer
    Private y_distance As Integer

    Private btHeight As Integer

    Private btWidth As Integer

    Private index As Integer

    Private name As String

    ''' <summary>
    ''' Holds one chosen button per row, for rows 1 to numLines. A value of 0 means the row has no
    ''' choice.
    ''' </summary>
    Private selections(16) As Integer
    Private visible As Boolean

    Private lines(16) As horizontalSelectLine

    Private color1 As Color
    Private color2 As Color

    Private box As GroupBox

    ''' <summary>
    ''' Sized for 64 entries, but only the first numLines entries get row captions.
    ''' </summary>
    Public labels(64) As Label

    Public labelsX1(8) As Label
    Public labelsX2(64) As Label

    Public Sub New(ByVal _index As Integer, ByVal _numLines As Integer, ByVal _numButtonsPerLine As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, ByVal _selected() As Integer, Optional ByVal _btWidth As Integer = 30, Optional ByVal _btHeight As Integer = 30, Optional ByVal _x_distance As Integer = 20, Optional ByVal _y_distance As Integer = 20, Optional ByVal _visible As Boolean = False, Optional ByVal _name As String = "Routing matrix")

        On Error Resume Next

        numLines = _numLines
        numButtonsPerLine = _numButtonsPerLine

        ' Each check turns off the Resume Next handler before it throws. Otherwise the
        ' ArgumentException would be swallowed and construction would carry on with bad sizes.
        If numLines <= 0 Or numLines > 16 Then On Error GoTo 0 : Throw New ArgumentException("Number of lines must be between 1 and 16") : Exit Sub
        If numLines < 16 Then
            For i As Integer = numLines + 1 To 16
                lines(i) = Nothing
                selections(i) = 0
            Next
        End If

        If numButtonsPerLine <= 0 Or numButtonsPerLine > 64 Then On Error GoTo 0 : Throw New ArgumentException("Number of buttons must be between 1 and 64") : Exit Sub
        If numButtonsPerLine < 64 Then
            For i As Integer = numButtonsPerLine + 1 To 64
                labels(i) = Nothing
            Next
        End If

        For i As Integer = 1 To numLines
            ' The caller's array is read from index 1, so it needs at least numLines + 1 elements.
            selections(i) = _selected(i)
        Next

        For i As Integer = 1 To numLines
            ' A selection of 0 passes this check, because rows may start with nothing chosen.
            If selections(i) < 0 Or selections(i) > numButtonsPerLine Then On Error GoTo 0 : Throw New ArgumentException("All selections must be non-negative and not greater than number of buttons") : Exit Sub
        Next

        par = _parent
        x_Pos = _x
        y_Pos = _y

        x_distance = _x_distance
        y_distance = _y_distance

        btHeight = _btHeight
        btWidth = _btWidth

        index = _index

        visible = _visible

        name = _name

        color1 = Color.Black
        color2 = Color.Red

        createLabels()

        createLines()

        If (visible) Then
            show()
        Else
            hide()
        End If

    End Sub

    ''' <summary>
    ''' Applies the flag to every row. Because of Resume Next, an error on one row does not stop the
    ''' rest.
    ''' </summary>
    Sub EnableIvertRoutingMatrix(ByVal Enable As Boolean)

        On Error Resume Next

        For i = 1 To numLines
            lines(i).EnableHorizontalSelectLine(Enable)

        Next

    End Sub

    Private Sub createBox()

        On Error Resume Next

        box = New GroupBox

        box.SetBounds(x_Pos, y_Pos, (btWidth + x_distance) * numLines, (btHeight + x_distance) * numButtonsPerLine)

        box.Parent = par

        box.AutoSize = True
        box.AutoSizeMode = AutoSizeMode.GrowAndShrink

        box.Show()

    End Sub

    Private Sub createLabels()

        On Error Resume Next

        Dim myFont As New Font("Times New Roman", 11, FontStyle.Bold, GraphicsUnit.Point)

        For i As Integer = 1 To numLines

            labels(i) = New Label
            ' Captions sit to the right of column 64 even when there are fewer buttons. With the
            ' defaults, 30 + 20 = 50 per column, so captions are at x_Pos + 3200. The height is
            ' Min(50, 20) = 20, and the y position matches the row formula in createLines.
            labels(i).SetBounds(x_Pos + 64 * (x_distance + btWidth), y_Pos + 40 + (i - 1) * (btHeight + y_distance), 120, Math.Min(btHeight + y_distance, 20))
            labels(i).Parent = par


            labels(i).TextAlign = ContentAlignment.MiddleLeft

            labels(i).Text = "RxMap " & i

        Next

        For i = 1 To 8
            labelsX1(i) = New Label
            ' Each "Rx n" header covers a group of eight columns and starts three columns into its
            ' group. With the defaults, Rx 2 lands at x_Pos + 8*50 + 3*50 = x_Pos + 550.
            labelsX1(i).SetBounds(x_Pos + (i - 1) * 8 * (x_distance + btWidth) + 3 * (x_distance + btWidth), y_Pos, 35, Math.Min(btHeight + y_distance, 20))
            labelsX1(i).Parent = par


            labelsX1(i).TextAlign = ContentAlignment.MiddleLeft

            labelsX1(i).Text = "Rx " & i
        Next

        For i = 1 To 64
            labelsX2(i) = New Label
            labelsX2(i).SetBounds(x_Pos + (i - 1) * (x_distance + btWidth), y_Pos + 20, 15, Math.Min(btHeight + y_distance, 20))
            labelsX2(i).Parent = par


            labelsX2(i).TextAlign = ContentAlignment.MiddleLeft

            ' Column numbers restart every eight columns. Column 9 shows 1 and column 16 shows 8,
            ' which places each column within its Rx group.
            labelsX2(i).Text = ((i - 1) Mod 8) + 1
        Next

    End Sub

    Private Sub createLines()

        On Error Resume Next

        For i As Integer = 1 To numLines

            ' The row's y position uses the same formula as its caption so the two line up. The
            ' row number doubles as the row's identifier and its text.
            lines(i) = New horizontalSelectLine(i, numButtonsPerLine, x_Pos, y_Pos + 40 + (i - 1) * (btHeight + y_distance), par, selections(i), btWidth, btHeight, x_distance, True, "" & i)
            AddHandler lines(i).selectionChange, AddressOf selectionChanged
            ' Starts disabled; EnableIvertRoutingMatrix turns rows on.
            lines(i).EnableHorizontalSelectLine(False)

        Next

    End Sub

    ''' <summary>
    ''' i is the row number that the line reports in its event.
    ''' </summary>
    Private Sub selectionChanged(ByVal i As Integer)
        On Error Resume Next
        checkSelections(i)
        ' Raised only after duplicates are cleared, so listeners see the final state of every row.
        RaiseEvent change(index, i)

    End Sub

    Public Sub show()
        On Error Resume Next
        visible = True

        For i As Integer = 1 To numLines
            labels(i).visible = True
        Next
        For i As Integer = 1 To 8
            labelsX1(i).visible = True
        Next
        For i = 1 To 64
            labelsX2(i).visible = True
        Next

        For i As Integer = 1 To numLines
            lines(i).show()
        Next

    End Sub

    Public Sub hide()
        On Error Resume Next
        visible = False

        For i As Integer = 1 To numLines
            labels(i).visible = False
        Next
        For i As Integer = 1 To 8
            labelsX1(i).visible = False
        Next
        For i = 1 To 64
            labelsX2(i).visible = False
        Next

        For i As Integer = 1 To numLines
            lines(i).hide()
        Next

    End Sub

    Public Function getLine(ByVal i As Integer) As horizontalSelectLine

        getLine = lines(i)

    End Function

    Public Function isVisible() As Boolean
        ' Reflects the last call to show or hide, including the one made by the constructor.
        Return visible
    End Function

    Private Sub focusLabel(ByVal sender As Object, ByVal e As EventArgs)
        sender.Font = font2
    End Sub

    Private Sub unfocusLabel(ByVal sender As Object, ByVal e As EventArgs)
        If sender.tabindex <> panelSelected Then
            sender.Font = font1
        End If
    End Sub

    Public Event change(ByVal i As Integer, ByVal j As Integer)

    ''' <summary>
    ''' Makes the choice on row index exclusive among the rows. For example, if row 3 picks 5 while
    ''' row 1 holds 5, row 1 is reset to 0.
    ''' </summary>
    Private Sub checkSelections(ByVal index As Integer)

        On Error Resume Next

        ' Zero means nothing is chosen, so several rows may hold 0 at once.
        If lines(index).getSelection() = 0 Then
            Exit Sub
        End If

        For i = 1 To index - 1
            If lines(i).getSelection() = lines(index).getSelection() Then
                lines(i).setSelection(0)
            End If
        Next

        For i = index + 1 To numLines
            If lines(i).getSelection() = lines(index).getSelection() Then
                lines(i).setSelection(0)
            End If
        Next

    End Sub

End Class
