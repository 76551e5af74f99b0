' Creates a column of 1 to 16 delay editors, each with an "Output n" label to its left, and hides
' them all until show is called. Row i is placed (i − 1) × 30 below y_Pos, with the label in the
' first 70 units and the editor starting at x_Pos + 70; row 3, for example, sits at y_Pos + 60.
' Each editor's paramChanged event is re-raised with this panel's index placed in front.
Option Explicit On

Public Class generalDelayControl

    Dim par As Object
    Dim x_Pos As Integer
    Dim y_Pos As Integer
    Dim index As Integer
    Dim name As String
    Dim num As Integer
    Dim delayControls(16) As delayControl
    Dim labels(16) As System.Windows.Forms.Label

    Public Sub New(ByVal _index As Integer, ByVal _numDelays As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer,
                   ByVal _parent As Object, Optional ByVal _name As String = "delay panel")
        num = _numDelays
        ' The count is checked first, so an out-of-range value throws before any other field is
        ' set or any control is made.
        If num > 16 Or num <= 0 Then
            Dim err As New ArgumentException("Number of delay controls must be between 1 and 16")
            Throw err
        End If

        If num < 16 Then
            For i As Integer = num + 1 To 16
                delayControls(i) = Nothing
                labels(i) = Nothing
            Next
        End If

        index = _index
        par = _parent
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        name = _name
        ' Both arrays must be filled before hide runs, because hide walks the controls and the
        ' labels from 1 to num.
        createControls()
        createLabels()
        hide()
    End Sub

    Private Sub createControls()
        For i As Integer = 1 To num
            delayControls(i) = New delayControl(i, x_Pos + 70, y_Pos + (i - 1) * 30, par, "delay")
            AddHandler delayControls(i).paramChanged, AddressOf paramChangeHandler
        Next
    End Sub
    Private Sub createLabels()
        For i As Integer = 1 To num
            labels(i) = New System.Windows.Forms.Label
            labels(i).SetBounds(x_Pos, y_Pos + (i - 1) * 30, 70, 20)
            labels(i).Parent = par
            labels(i).TextAlign = Drawing.ContentAlignment.MiddleCenter
            labels(i).Text = "Output " & i
        Next
    End Sub
    Public Function getDelayControl(ByVal i As Integer) As delayControl
        ' There is no range check: 0 or a number above num returns Nothing, and anything outside 0
        ' to 16 throws IndexOutOfRangeException.
        Return delayControls(i)
    End Function

    Private Sub paramChangeHandler(ByVal canal As Integer, ByVal param As Integer)
        RaiseEvent paramChanged(index, canal, param)
    End Sub

    Public Sub show()
        For i As Integer = 1 To num
            delayControls(i).show()
            labels(i).Visible = True
        Next
    End Sub
    Public Sub hide()
        For i As Integer = 1 To num
            delayControls(i).hide()
            labels(i).Visible = False
        Next
    End Sub


    Public Event paramChanged(ByVal index As Integer, ByVal canal As Integer, ByVal param As Integer)

End Class
