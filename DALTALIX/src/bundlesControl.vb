''' <summary>
''' Shows up to eight labelled numeric boxes in a column on a parent control and keeps a cached
''' value for each bundle. The constructor validates the count and stores the layout constants;
''' createComponents then builds the rows, and show makes them visible. Edits flow from a box's
''' ValueChanged into savedValues and out as bundleChange. setBundle and updateTexts push cached
''' values back into the boxes.
''' </summary>
Public Class bundlesControl
    Private par As Object, x_Pos As Integer, y_Pos As Integer, index As Integer, name As String, visible As Boolean
    Private num As Integer, yDist As Integer, labelWidth As Integer, textWidth As Integer, buttWidth As Integer, lineHeight As Integer, xDist1 As Integer, xDist2 As Integer
    Private savedValues(8) As Double
    Private labels(8) As Label, texts(8) As NumericTextBox

    Public Sub New(ByVal _index As Integer, ByVal _numBundles As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object, Optional ByVal _name As String = "bundle")
        'Set Position
        On Error Resume Next

        num = _numBundles
        ' The error trap is switched off first so the ArgumentException reaches the caller instead
        ' of being swallowed by On Error Resume Next.
        If num > 8 Or num <= 0 Then
            On Error GoTo 0
            Throw New ArgumentException("Number of bundles must be between 1 and 8")
        ElseIf num < 8 Then
            For i = num + 1 To 8
                labels(i) = Nothing
                texts(i) = Nothing
                savedValues(i) = 0
            Next i
        End If
        yDist = 10
        lineHeight = 20
        labelWidth = 30
        textWidth = 40
        buttWidth = 50
        xDist1 = 10
        xDist2 = xDist1
        index = _index
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        name = _name
        par = _parent
        visible = True
        createComponents()
        show
    End Sub
    Public Sub EnableBundlesControl(ByVal Enable As Boolean)
        On Error Resume Next
        Dim i As Integer
        For i = 1 To num
            texts(i).Enabled = Enable
        Next i
    End Sub
    Private Sub createComponents()
        On Error Resume Next
        For i = 1 To num
            labels(i) = New Label
            ' Rows are yDist+lineHeight = 30 px apart, so row 3 sits 60 px below y_Pos.
            labels(i).SetBounds(x_Pos, y_Pos + (yDist + lineHeight) * (i - 1), labelWidth, lineHeight)
            labels(i).Text = name & " " & i
            labels(i).Parent = DirectCast(par, Control)

            texts(i) = New NumericTextBox
            texts(i).SetBounds(x_Pos + labelWidth + xDist1, y_Pos + (yDist + lineHeight) * (i - 1), textWidth, lineHeight)
            texts(i).Parent = DirectCast(par, Control)
            ' TabIndex doubles as the slot number that textChangeHandler uses to find the array
            ' entry, so it must equal i.
            texts(i).TabIndex = i
            AddHandler texts(i).ValueChanged, AddressOf textChangeHandler
            ' Boxes start disabled until EnableBundlesControl turns them on.
            texts(i).Enabled = False
        Next i
    End Sub
    Public Sub updateTexts()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To num
            texts(i).setValue(CDbl(savedValues(i)))
        Next i
    End Sub
    Public Function getBundle(ByVal i As Integer) As Integer
        On Error Resume Next
        ' CInt rounds the cached Double to nearest with halves to even, so 2.5 reads back as 2; a
        ' bad i returns 0.
        Return CInt(savedValues(i))
    End Function
    Public Sub setBundle(ByVal i As Integer, ByVal val As Integer)
        On Error Resume Next
        ' Both the cache and the box are updated, so a later updateTexts shows the same value.
        savedValues(i) = val
        texts(i).setValue(CDbl(savedValues(i)))
    End Sub
    Public Sub show()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To num
            labels(i).Visible = True
            texts(i).Visible = True
        Next i
    End Sub
    Public Sub hide()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To num
            labels(i).Visible = False
            texts(i).Visible = False
        Next i
    End Sub
    Private Sub textChangeHandler(ByVal sender As Object)
        On Error Resume Next
        savedValues(sender.tabindex) = texts(sender.tabindex).getValue
        ' index is the identifier given to the constructor, which lets one listener tell several
        ' bundlesControl instances apart; canal is the 1-based row.
        RaiseEvent bundleChange(index, sender.tabindex)
    End Sub
    Public Event bundleChange(ByVal index As Integer, ByVal canal As Integer)
End Class
