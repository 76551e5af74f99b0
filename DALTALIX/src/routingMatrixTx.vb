' Builds a grid of selectLineTx button columns on a parent control, with one column per line, row
' labels down the right side and four header labels along the top. The constructor checks the
' counts and starting selections and stores the layout values. It then creates the labels before
' the lines and shows or hides the lines. Each line's selectionChange is passed on as this
' object's change event, tagged with the matrix index. Label hover and click handlers pick fonts
' and panels from the sender's tab index.
Imports System.Convert
Imports clszDaltalix80s02.clszDaltalix80s02
Public Class routingMatrixTx
    Dim numLines As Integer
    Dim numButtonsPerLine As Integer
    Dim x_Pos As Integer
    Dim y_Pos As Integer
    Dim par As Object
    Dim x_distance As Integer
    Dim y_distance As Integer
    Dim btHeight As Integer
    Dim btWidth As Integer
    Dim index As Integer
    Dim name As String
    ''' <summary>
    ''' Slots 1 to numLines are used; slot 0 stays unused, and slots above numLines are reset by the
    ''' constructor.
    ''' </summary>
    Dim selections(32) As Integer
    Dim visible As Boolean
    Dim color1 As System.Drawing.Color
    Dim color2 As System.Drawing.Color
    Dim box As GroupBox
    Dim lines(32) As selectLineTx
    ''' <summary>
    ''' Slot 0 is a blank label above the first row, and slots 1 to numButtonsPerLine hold the row
    ''' labels.
    ''' </summary>
    Public labels(32) As Label
    Public labelsX1(4) As Label


    Public Sub New(ByVal _index As Integer, ByVal _numLines As Integer, ByVal _numButtonsPerLine As Integer, ByVal _x As Integer, ByVal _y As Integer, ByVal _parent As Object, ByVal _selected() As Integer, Optional ByVal _btWidth As Integer = 30, Optional ByVal _btHeight As Integer = 30, Optional ByVal _x_distance As Integer = 20, Optional ByVal _y_distance As Integer = 20, Optional ByVal _visible As Boolean = False, Optional ByVal _name As String = "Routing matrix")
        ' Errors are swallowed here, but each validation branch turns that off first so its
        ' ArgumentException reaches the caller.
        On Error Resume Next
        Dim i As Integer
        numLines = _numLines
        numButtonsPerLine = _numButtonsPerLine
        If numLines <= 0 Or numLines > 32 Then
            On Error GoTo 0
            Throw New ArgumentException("Number of lines must be between 1 and 32")
            Return
        End If
        If numLines < 32 Then
            For i = numLines + 1 To 32
                lines(i) = Nothing
                selections(i) = 0
            Next
        End If
        If numButtonsPerLine <= 0 Or numButtonsPerLine > 32 Then
            On Error GoTo 0
            Throw New ArgumentException("Number of buttons must be between 1 and 32")
            Return
        End If
        If numButtonsPerLine < 32 Then
            For i = numButtonsPerLine + 1 To 32
                labels(i) = Nothing
            Next
        End If
        ' _selected is read from index 1, so it needs at least numLines + 1 elements. Each value
        ' may range from 0 to numButtonsPerLine.
        For i = 1 To numLines
            selections(i) = _selected(i)
            If selections(i) < 0 Or selections(i) > numButtonsPerLine Then
                On Error GoTo 0
                Throw New ArgumentException("All selections must be non-negative and not greater than number of buttons")
                Return
            End If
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
        ' The labels are created before the lines, and the lines are then shown or hidden to match
        ' the visible flag.
        createLabels()
        createLines()
        If visible Then
            show()
        Else
            hide()
        End If

    End Sub

    Public Sub EnableRoutingMatrixTx(Enable As Boolean)
        On Error Resume Next
        Dim i As Integer
        For i = 1 To numLines
            lines(i).EnableSelectLineTx(Enable)
        Next
    End Sub


    Private Sub createBox()
        On Error Resume Next
        box = New GroupBox()
        box.SetBounds(x_Pos, y_Pos, (btWidth + x_distance) * numLines, (btHeight + x_distance) * numButtonsPerLine)
        box.Parent = par
        box.AutoSize = True
        box.AutoSizeMode = AutoSizeMode.GrowAndShrink
        box.Show()
    End Sub

    Private Sub createLabels()
        On Error Resume Next
        Dim lbFont As New Font("Times New Roman", 11, FontStyle.Bold, GraphicsUnit.Point)
        Dim i As Integer
        Dim jj As Integer
        Dim kk As Integer
        For i = 0 To numButtonsPerLine
            labels(i) = New Label()
            ' Labels sit to the right of a full 32 columns whatever numLines is. With the defaults
            ' (30 + 20 = 50) the x position is x_Pos + 1598 and row i sits at y_Pos + 35 + 50*i.
            ' The height is capped at 20.
            labels(i).SetBounds(x_Pos + 32 * (btWidth + x_distance) - 2, y_Pos + 15 + 20 + i * (btHeight + y_distance) + 0, (75), Math.Min(btHeight + y_distance, 20))
            labels(i).Parent = par
            labels(i).TextAlign = ContentAlignment.BottomLeft
            labels(i).Show()
        Next
        labels(0).Text = ""
        ' Texts 1 to 22 are fixed, independent of numButtonsPerLine.
        For jj = 1 To 22
            labels(jj).Text = "TxMap " & CStr(jj)
        Next
        For kk = 1 To 4
            labelsX1(kk) = New Label()
            ' With the defaults, header 1 starts at x_Pos + 150 and each next header is 8 columns
            ' (400) further right, so one header covers each group of eight columns.
            labelsX1(kk).SetBounds(x_Pos + (kk - 1) * 8 * (x_distance + btWidth) + 3 * (x_distance + btWidth), y_Pos, (35), Math.Min(btHeight + y_distance, 20))
            labelsX1(kk).Parent = par
            labelsX1(kk).TextAlign = ContentAlignment.MiddleLeft
            labelsX1(kk).Text = "Tx " & CStr(kk)
        Next
    End Sub

    Private Sub createLines()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To numLines
            ' Column i is shifted by (i - 1) column widths and starts 20 below y_Pos, under the
            ' headers.
            lines(i) = New selectLineTx(i, numButtonsPerLine, x_Pos + (i - 1) * (btWidth + x_distance), y_Pos + 20, par, selections(i), btWidth, btHeight, y_distance, True, "")
            AddHandler lines(i).selectionChange, AddressOf selectionChanged
            ' Every line starts disabled until EnableRoutingMatrixTx(True) is called.
            lines(i).EnableSelectLineTx(False)
        Next
    End Sub

    ''' <summary>
    ''' Passes on the value from the line's event, adding this matrix's index as the first argument.
    ''' </summary>
    Private Sub selectionChanged(ByVal i As Integer)
        On Error Resume Next
        RaiseEvent change(index, i)
    End Sub

    ''' <summary>
    ''' Only the lines are shown. Labels keep their own visibility, and the flag feeds isVisible.
    ''' </summary>
    Public Sub show()
        On Error Resume Next
        Dim i As Integer
        visible = True
        For i = 1 To numLines
            lines(i).show()
        Next
    End Sub

    Public Sub hide()
        On Error Resume Next
        Dim i As Integer
        visible = False
        For i = 1 To numLines
            lines(i).hide()
        Next
    End Sub


    ''' <summary>
    ''' Valid indices run from 1 to numLines. Other slots hold Nothing.
    ''' </summary>
    Public Function getLine(ByVal i As Integer) As selectLineTx
        On Error Resume Next
        Return lines(i)
    End Function


    Public Function isVisible() As Boolean
        On Error Resume Next
        Return visible
    End Function

    Private Sub focusLabel(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim id As Integer
        Dim i As Integer
        ' The tab index is read through late binding and picks the highlight group.
        id = sender.tabindex
        ' Tab indices 1 to 8 and 17 to 20 highlight the sender alone. Indices 9 to 16 highlight
        ' all eight labels together with their lines, and 21 and 22 highlight as a pair.
        If (id > 0 And id <= 8) Then
            sender.Font = font2
        ElseIf (id > 8 And id <= 16) Then
            For i = 9 To 16
                labels(i).Font = font2
                lines(i).activateLabel()
            Next
        ElseIf (id > 16 And id <= 20) Then
            sender.Font = font2
        ElseIf (id = 21 Or id = 22) Then
            labels(21).Font = font2
            labels(22).Font = font2
        End If
    End Sub


    Private Sub unfocusLabel(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim id As Integer
        Dim i As Integer
        id = sender.tabindex
        If ((id > 0 And id <= 8)) Then
            ' font1 comes back only while the matching form is hidden, so a label stays
            ' highlighted while its panel is open.
            If Not (inControlForms(id).Visible) Then sender.Font = font1
        ElseIf (id > 8 And id <= 16) Then
            If Not (bundlesControlForm.Visible) Then
                For i = 9 To 16
                    labels(i).Font = font1
                    lines(i).deactivateLabel()
                Next
            End If
        ElseIf (id > 16 And id <= 20) Then
            ' Indices 17 to 20 map to mixerControlForms 1 to 4.
            If Not (mixerControlForms(id - 16).Visible) Then
                sender.Font = font1
            End If
        ElseIf (id = 21 Or id = 22) Then
            If Not (noiseControlForm.Visible) Then
                labels(21).Font = font1
                labels(22).Font = font1
            End If
        End If
    End Sub


    Private Sub clickLabel(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' The tab index that picks the highlight group also picks the panel to open.
        showPanel(sender.tabindex)
    End Sub

    ''' <summary>
    ''' i is the matrix index and j is the value raised by the line.
    ''' </summary>
    Public Event change(ByVal i As Integer, ByVal j As Integer)

End Class
