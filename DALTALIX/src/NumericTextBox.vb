' Filters a WinForms text box down to a number with an optional sign, a decimal comma and a
' trailing dB unit. It also keeps a separate Double that changes only on Enter, on focus loss or
' through setValue. Text changes go through textCheck, which deletes rejected characters and moves
' the caret back. The writes inside textCheck and in the two commit handlers detach the
' TextChanged handler first, so the filter does not re-enter itself. On commit, the text is
' parsed: a new number is stored and ValueChanged is raised, while a number equal to the stored
' one makes the text be rewritten from the stored value.
Option Explicit On

Public Class NumericTextBox

    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' Last committed number; it starts at 0 and is what getValue returns, independent of what the
    ''' box currently shows.
    ''' </summary>
    Private value As Double
    ''' <summary>
    ''' These fields start False, so a new box is IntegerOnly and PositiveOnly, with ShowUnits off,
    ''' until the properties are set.
    ''' </summary>
    Private allowComma As Boolean
    Private allowNegative As Boolean
    Private writeUnits As Boolean

    ''' <summary>
    ''' Raised with the box as sender when Enter or focus loss commits a number that differs from
    ''' value; setValue does not raise it.
    ''' </summary>
    Public Event ValueChanged(ByVal sender As Object)

    ''' <summary>
    ''' Inverted view of allowNegative: True rejects a minus sign anywhere, and False allows one
    ''' only as the first character.
    ''' </summary>
    Public Property PositiveOnly() As Boolean
        Get
            Return Not (allowNegative)
        End Get
        Set(ByVal Value As Boolean)
            allowNegative = Not Value
        End Set
    End Property

    ''' <summary>
    ''' Inverted view of allowComma; when False, a single comma is kept as the decimal mark, but
    ''' never as the first character.
    ''' </summary>
    Public Property IntegerOnly() As Boolean
        Get
            Return Not (allowComma)
        End Get
        Set(ByVal Value As Boolean)
            allowComma = Not Value
        End Set
    End Property

    ''' <summary>
    ''' When True, the filter lets a trailing d and B through, and text rewritten by the class ends
    ''' in dB.
    ''' </summary>
    Public Property ShowUnits() As Boolean
        Get
            Return Me.writeUnits
        End Get
        Set(ByVal Value As Boolean)
            Me.writeUnits = Value
        End Set
    End Property

    Public Sub New()

        MyBase.New()

        On Error Resume Next

        ' Filters the initial text by a direct call; the handler is attached only afterwards.
        Call textCheck()

        AddHandler Me.TextChanged, AddressOf Me.textChangedHandler
    End Sub

    Private Sub textChangedHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error Resume Next

        Call textCheck()

    End Sub

    ''' <summary>
    ''' Walks the text with a 1-based index. After a removal the index stays put, because the next
    ''' character slides into that slot; it advances only past kept characters. Example: text 1a2
    ''' with the caret at 3 loses the a, erasedChars becomes 1 and the caret ends at 2.
    ''' </summary>
    Private Sub textCheck()

        On Error Resume Next

        ' punto marks that a comma was already kept, writingUnits that a d was met, and
        ' unidadesYaEscritas that a B was kept.
        Dim punto As Boolean = False
        Dim writingUnits As Boolean = False
        Dim unidadesYaEscritas As Boolean = False
        Dim index As Integer = 1
        ' The caret is captured before any removal so that, at the end, it can be shifted left by
        ' the number of deleted characters.
        Dim lastPosition As Integer = Me.SelectionStart
        Dim erasedChars As Integer = 0

        Do While index <= Len(MyBase.Text)

            Dim caracter As Char = GetChar(MyBase.Text, index)

            ' Keeps only digits, comma and minus, plus d and B when ShowUnits is on; anything
            ' else, including a lowercase b, is deleted here.
            If Not IsNumeric(caracter) And Not (caracter = ",") And Not (caracter = "-") And Not ((caracter = "d" Or caracter = "B") And writeUnits) Then

                SyncLock MyBase.Text
                    ' The handler is detached around the assignment so that writing Text does not
                    ' start a nested textCheck.
                    RemoveHandler TextChanged, AddressOf textChangedHandler
                    MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                    AddHandler TextChanged, AddressOf textChangedHandler
                End SyncLock
                erasedChars = erasedChars + 1

            ElseIf caracter = "," Then

                ' A comma is rejected when one was already kept, when it would be the first
                ' character, or when IntegerOnly is set. Example: 1,2,3 keeps the first comma and
                ' becomes 1,23.
                If punto Or index = 1 Or Not allowComma Then
                    SyncLock MyBase.Text
                        RemoveHandler TextChanged, AddressOf textChangedHandler
                        MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                        AddHandler TextChanged, AddressOf textChangedHandler
                    End SyncLock
                    erasedChars = erasedChars + 1
                Else
                    punto = True
                    index = index + 1
                End If

            ElseIf caracter = "-" And (index > 1 Or Not allowNegative) Then

                ' A minus survives only at position 1 with PositiveOnly off; it is deleted
                ' anywhere else, so -5- becomes -5.
                SyncLock MyBase.Text
                    RemoveHandler TextChanged, AddressOf textChangedHandler
                    MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                    AddHandler TextChanged, AddressOf textChangedHandler
                End SyncLock
                erasedChars = erasedChars + 1

            ElseIf caracter = "d" Then

                ' Cases for d, reached only with ShowUnits on. A lone d is kept, and a second d is
                ' dropped. A d three or more places from the end is dropped but still counts as
                ' met. A d just before the last character stays only if that character is B, and a
                ' d in last place stays. Example: 5dB keeps both letters, while 5d2 loses the d.
                If Len(MyBase.Text) <= 1 Then
                    index = index + 1
                ElseIf writingUnits Then
                    'si ya pusimos una d, quitamos la segunda
                    SyncLock MyBase.Text
                        RemoveHandler TextChanged, AddressOf textChangedHandler
                        MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                        AddHandler TextChanged, AddressOf textChangedHandler
                    End SyncLock
                    erasedChars = erasedChars + 1
                ElseIf index <= Len(MyBase.Text) - 2 Then
                    'si todavía no ha llegado hasta abajo, no nos deja poner la d
                    writingUnits = True
                    SyncLock MyBase.Text
                        RemoveHandler TextChanged, AddressOf textChangedHandler
                        MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                        AddHandler TextChanged, AddressOf textChangedHandler
                    End SyncLock
                    erasedChars = erasedChars + 1
                ElseIf index = Len(MyBase.Text) - 1 Then
                    'dejamos al usuario escribir
                    writingUnits = True
                    ' Text(Len - 1) is the last character, because string indexing is 0-based
                    ' while index is 1-based.
                    If Not MyBase.Text(Len(MyBase.Text) - 1) = "B" Then
                        SyncLock MyBase.Text
                            RemoveHandler TextChanged, AddressOf textChangedHandler
                            MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                            AddHandler TextChanged, AddressOf textChangedHandler
                        End SyncLock
                        erasedChars = erasedChars + 1
                    Else
                        index = index + 1
                    End If
                Else
                    'si está en la última posición geda, la dejamos pasar
                    writingUnits = True
                    index = index + 1
                End If

            ElseIf caracter = "B" Then

                ' A B is kept only once and only as the final character; for example, 5B2 loses
                ' the B because it is not last, leaving 52.
                If unidadesYaEscritas Then
                    SyncLock MyBase.Text
                        RemoveHandler TextChanged, AddressOf textChangedHandler
                        MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                        AddHandler TextChanged, AddressOf textChangedHandler
                    End SyncLock
                    erasedChars = erasedChars + 1
                ElseIf index <> Len(MyBase.Text) Then 'si pusiéramos primero la MB y luego el número...
                    SyncLock MyBase.Text
                        RemoveHandler TextChanged, AddressOf textChangedHandler
                        MyBase.Text = MyBase.Text.Remove(index - 1, 1)
                        AddHandler TextChanged, AddressOf textChangedHandler
                    End SyncLock
                    erasedChars = erasedChars + 1
                Else
                    unidadesYaEscritas = True
                    index = index + 1
                End If

            Else
                ' Kept digits raise nothing: the value field only changes, and ValueChanged is raised,
                ' on Enter or focus loss.
                index = index + 1
            End If

        Loop

        ' erasedChars counts deletions anywhere in the text; Math.Max keeps the resulting caret
        ' position from going below 0.
        Me.SelectionStart = Math.Max(0, lastPosition - erasedChars)
        Me.SelectionLength = 0

    End Sub

    ''' <summary>
    ''' Bound to KeyDown; only Enter or LineFeed commits the text.
    ''' </summary>
    Private Sub valText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        On Error Resume Next

        Dim myValue As String
        If e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.LineFeed Then
            myValue = MyBase.Text
            ' Unit letters are stripped before parsing, so 3dB parses as 3, and an empty text or a
            ' lone minus commits 0.
            myValue = myValue.Replace("d", "")
            myValue = myValue.Replace("B", "")
            If myValue = "" Or myValue = "-" Then
                myValue = "0"
            End If
            ' Any other text that is no number, such as "-,", keeps the stored value.
            If Not IsNumeric(myValue) Then myValue = CStr(Me.value)
            ' A changed number is stored and announced while the text stays as typed. An equal
            ' number instead rewrites the text from value: with value 3, the text 03 becomes 3, or
            ' 3dB with ShowUnits on.
            If Me.value <> CType(myValue, Double) Then
                Me.value = CType(myValue, Double)
                RaiseEvent ValueChanged(Me)
            Else
                If Me.writeUnits Then
                    SyncLock MyBase.Text
                        RemoveHandler TextChanged, AddressOf textChangedHandler
                        MyBase.Text = CType(Me.value, String) & "dB"
                        AddHandler TextChanged, AddressOf textChangedHandler
                    End SyncLock
                Else
                    SyncLock MyBase.Text
                        RemoveHandler TextChanged, AddressOf textChangedHandler
                        MyBase.Text = CType(Me.value, String)
                        AddHandler TextChanged, AddressOf textChangedHandler
                    End SyncLock
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies the same commit rules as the Enter key whenever the box loses focus, so leaving the
    ''' box commits whatever was typed.
    ''' </summary>
    Private Sub valText_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus

        On Error Resume Next

        Dim myValue As String
        myValue = MyBase.Text
        myValue = myValue.Replace("d", "") 'como le permito escribir dB y db?
        myValue = myValue.Replace("B", "")
        If myValue = "" Or myValue = "-" Then
            myValue = "0"
        End If
        If Not IsNumeric(myValue) Then myValue = CStr(Me.value)
        If Me.value <> CType(myValue, Double) Then
            Me.value = CType(myValue, Double)
            RaiseEvent ValueChanged(Me)
        Else
            If Me.writeUnits Then
                SyncLock MyBase.Text
                    RemoveHandler TextChanged, AddressOf textChangedHandler
                    MyBase.Text = CType(Me.value, String) & "dB"
                    AddHandler TextChanged, AddressOf textChangedHandler
                End SyncLock
            Else
                SyncLock MyBase.Text
                    RemoveHandler TextChanged, AddressOf textChangedHandler
                    MyBase.Text = CType(Me.value, String)
                    AddHandler TextChanged, AddressOf textChangedHandler
                End SyncLock
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores val and shows it, formatted for the current culture, without raising ValueChanged.
    ''' </summary>
    Public Sub setValue(ByVal val As Double)

        On Error Resume Next

        Me.value = val
        If Me.writeUnits Then
            ' The TextChanged handler stays attached here, so the new text is filtered again.
            MyBase.Text = CType(Me.value, String) & "dB"
        Else
            MyBase.Text = CType(Me.value, String)
        End If
    End Sub

    ''' <summary>
    ''' Returns the last committed number, which can differ from the visible text until Enter, focus
    ''' loss or setValue.
    ''' </summary>
    Public Function getValue() As Double

        On Error Resume Next

        Return Me.value
    End Function


End Class
