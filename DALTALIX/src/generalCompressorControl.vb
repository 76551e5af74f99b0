' Builds between 1 and 16 compressor editors on one parent at the same position and shows only the
' selected one, so they behave as a stack that selectCompresor switches between. Each editor's
' parameterChanged event is forwarded unchanged as this object's own parameterChanged, carrying
' the editor's 1-based number and the parameter code; the panel's index is not added. Slots run
' from 1 to num, and slot 0 of every array is never filled.
Option Explicit On


Public Class generalCompressorControl

    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private index As Integer
    Private name As String
    Private compresorControls(16) As compresorControl
    Private initThresholds(16), initRatios(16), initAttacks(16) As Double
    Private initReleases(16), initSoftKnees(16) As Double
    Private selection As Integer
    Private num As Integer    'number of compresor controls, maximum 16

    Public Sub New(ByVal _index As Integer, ByVal _num As Integer,
                    ByVal _x_Pos As Integer, ByVal _y_pos As Integer,
                    ByVal _parent As Object,
                    Optional ByVal _visible As Boolean = False,
                    Optional ByVal _name As String = "Compresor Control")
        index = _index
        num = _num
        x_Pos = _x_Pos
        y_Pos = _y_pos
        par = _parent
        ' Selection starts at 1, so createCompresorControls has a filled slot to show; once the
        ' check below passes, num is at least 1.
        selection = 1
        Dim i As Integer
        ' An out-of-range count throws before any control is created, although the fields above
        ' have already been set.
        If num > 16 Or num <= 0 Then
            Dim err As New ArgumentException("Number of compresors must be between 1 and 16")
            Throw err
        End If
        If num < 16 Then
            For i = num + 1 To 16
                compresorControls(i) = Nothing
                initThresholds(i) = 0
                initRatios(i) = 0
                initAttacks(i) = 0
                initReleases(i) = 0
                initSoftKnees(i) = 0
            Next
        End If

        For i = 1 To num
            initThresholds(i) = 0
            initRatios(i) = 0
            initAttacks(i) = 0
            initReleases(i) = 0
            initSoftKnees(i) = 0
        Next

        createCompresorControls()

    End Sub
    Private Sub createCompresorControls()
        Dim i As Integer
        For i = 1 To num
            ' Every editor gets the same x_Pos and y_Pos, so they overlap; hiding each one and
            ' then showing only the selected one leaves exactly one visible.
            compresorControls(i) = New compresorControl(i, x_Pos,
                                                        y_Pos, par, 0, 2, 10, 100, 6, False)

            compresorControls(i).hide()
            AddHandler compresorControls(i).parameterChanged, AddressOf parameterChangeHandle
        Next
        compresorControls(selection).show()
    End Sub
    Private Sub parameterChangeHandle(ByVal comp As Integer, ByVal param As Integer)
        RaiseEvent parameterChanged(comp, param)
    End Sub
    Public Function getCompresorControl(ByVal i As Integer) As compresorControl
        Dim err As New ArgumentException("Index out of bounds")
        ' Valid numbers are 1 to num; 0 is refused even though the arrays have a slot 0.
        If i <= 0 Or i > num Then
            Throw err
        End If
        Return compresorControls(i)
    End Function

    Public Function getSelection() As Integer
        Return selection
    End Function

    Public Sub selectCompresor(ByVal i As Integer)
        Dim err As New ArgumentException("Index out of bounds")
        If i <= 0 Or i > num Then
            Throw err
        End If
        ' The old selection is hidden before the index changes, so selecting the current number
        ' again hides and then reshows the same editor.
        compresorControls(selection).hide()
        selection = i
        compresorControls(selection).show()
    End Sub

    Public Event parameterChanged(ByVal comp As Integer, ByVal param As Integer)

End Class
