''' <summary>
''' Builds up to 16 dropMenu lines in two columns on a parent control, each with 23 blank items. It
''' raises change with the matrix index and the line number whenever a line's selection changes
''' while the matrix is enabled. The constructor checks the line count, the button count and the
''' initial selections, then createLines builds and styles the menus, and show or hide sets their
''' visibility. signalOn and signalOff enable or disable one option across the lines. All arrays are
''' 1-based, and slot 0 is unused.
''' </summary>
Public Class routingMatrix2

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
    ''' Declared with upper bound 16, so it holds 17 elements; only slots 1 to numLines are filled.
    ''' </summary>
    Dim selections(16) As Integer
    Dim visible As Boolean
    Dim color1 As Drawing.Color
    Dim color2 As Drawing.Color

    'los componentes que contiene la matriz
    Dim box As GroupBox
    Dim lines(16) As dropMenu
    ''' <summary>
    ''' Slots 1 to 32 match the button positions, and slot 0 is unused.
    ''' </summary>
    Public labels(32) As Label
    Dim inputSigns(32) As sign

    ''' <summary>
    ''' When False, no change event is raised and the label focus and click handlers do nothing;
    ''' EnableRoutingMatrix2 sets it.
    ''' </summary>
    Dim EnableRoutingMatriz As Boolean = True

    Public Sub New(ByVal _index As Integer, _
                    ByVal _numLines As Integer, _
                    ByVal _numButtonsPerLine As Integer, _
                    ByVal _x As Integer, _
                    ByVal _y As Integer, _
                    ByVal _parent As Object, _
                    ByVal _selected() As Integer, _
                    Optional ByVal _btWidth As Integer = 30, _
                    Optional ByVal _btHeight As Integer = 30, _
                    Optional ByVal _x_distance As Integer = 20, _
                    Optional ByVal _y_distance As Integer = 20, _
                    Optional ByVal _visible As Boolean = False, _
                    Optional ByVal _name As String = "Routing matrix")
        ' Resume Next would swallow the argument errors below, so each check turns it off with On
        ' Error GoTo 0 before throwing.
        On Error Resume Next


        'validamos primero los parametros
        numLines = _numLines
        numButtonsPerLine = _numButtonsPerLine
        ' Accepts 1 to 16 lines; anything else throws to the caller.
        If numLines <= 0 Or numLines > 16 Then
            Dim e As New ArgumentException("Number of lines must be between 1 and 16")
            ' Once error handling is reset, Throw reaches the caller, so the Exit Sub after it
            ' never runs.
            On Error GoTo 0
            Throw (e)
            Exit Sub
        Else
            ' Slots beyond numLines are cleared so they hold no menu and no selection.
            If numLines < 16 Then
                Dim i As Integer
                For i = numLines + 1 To 16
                    Me.lines(i) = Nothing
                    Me.selections(i) = 0
                Next
            End If
        End If
        If numButtonsPerLine <= 0 Or numButtonsPerLine > 32 Then
            Dim e As New ArgumentException("Number of buttons must be between 1 and 32")
            On Error GoTo 0
            Throw (e)
            Exit Sub
        Else
            If numButtonsPerLine < 32 Then
                Dim i As Integer
                For i = numButtonsPerLine + 1 To 32
                    Me.labels(i) = Nothing
                    Me.inputSigns(i) = Nothing
                Next
            End If
        End If

        ' Si todo va bien, se pasan los parametros, se definen otras variables, se crean los controles dinamicamente
        ' con las funciones creadoras ... etc.
        Dim j As Integer
        ' _selected is read from index 1 to numLines, so the caller's array needs numLines + 1
        ' elements. Under Resume Next, a read past the end is skipped and that selection stays 0.
        For j = 1 To Me.numLines
            Me.selections(j) = _selected(j)
        Next
        For i As Integer = 1 To Me.numLines
            ' Each selection must be between 0 and numButtonsPerLine, so 0 is allowed.
            If Me.selections(i) < 0 Or Me.selections(i) > Me.numButtonsPerLine Then
                Dim e As New ArgumentException("All selections must be non-negative and not greater than number of buttons")
                On Error GoTo 0
                Throw (e)
                Exit Sub
            End If
        Next

        Me.par = _parent
        Me.x_Pos = _x
        Me.y_Pos = _y
        Me.x_distance = _x_distance
        Me.y_distance = _y_distance
        Me.btHeight = _btHeight
        Me.btWidth = _btWidth
        Me.index = _index
        Me.visible = _visible
        Me.name = _name
        Me.color1 = Drawing.Color.Black
        Me.color2 = Drawing.Color.Red
        ' This needs par, x_Pos and y_Pos, so it must come after they are assigned.
        Me.createLines()

        ' show and hide also set the visible field that isVisible returns.
        If Me.visible = True Then
            Me.show()
        Else
            Me.hide()
        End If
    End Sub

    Public Sub EnableRoutingMatrix2(ByVal Enable As Boolean)
        EnableRoutingMatriz = Enable

    End Sub

    Public Sub DisableButtonsRouter()
        For i As Integer = 1 To Me.numLines
            Me.lines(i).Enabled = False
        Next
    End Sub

    Public Sub EnableButtonsRouter()
        For i As Integer = 1 To Me.numLines
            Me.lines(i).Enabled = True
        Next
    End Sub

    Private Sub createInputSigns()
        On Error Resume Next
        'creamos los signos de la matriz
        For i As Integer = 1 To Me.numButtonsPerLine
            ' The signs sit in one column at x_Pos + 70. With the default sizes (spacing 20,
            ' height 30), sign 1 is at y_Pos + 85 and each next sign is 50 pixels lower.
            inputSigns(i) = New sign(i, _
                        par, _
                        x_Pos + 65 + 5, _
                        y_Pos + 15 + 20 + i * (y_distance + btHeight) + 0, False, 10, 10, Drawing.Color.Green, Drawing.Color.Red, True)
        Next
    End Sub

    Private Sub createLines()
        On Error Resume Next
        'creamos las lineas y las ubicamos en la 1ra o 2da columna, dependiendo de 'a'
        'las lineas 1 a 8 van en la primera columna
        For a As Integer = 1 To numLines
            lines(a) = New dropMenu
            ' TabIndex holds the line number, which selectionChanged reads back from the sender to
            ' report which line changed.
            lines(a).TabIndex = a
            If a > 0 And a <= 8 Then
                lines(a).SetBounds(x_Pos, y_Pos + ((a - 1) * (58)), 120, 50)
            ElseIf a > 8 And a <= 16 Then
                lines(a).SetBounds(x_Pos + 130, y_Pos + ((a - 9) * (58)), 120, 50)
            End If
            lines(a).Parent = par

            'seteamos los items de las lineas 
            For j As Integer = 0 To 22
                lines(a).add("", True)
            Next

            'seteamos los estilos
            lines(a).BackColor = Drawing.Color.Gray
            lines(a).DropOnClickOnly = True
            lines(a).AllowChooseInactive = True
            lines(a).ActiveLabelHeight = 20
            lines(a).InactiveLabelHeight = 20
            lines(a).Selection = 1
            lines(a).BorderColor = Drawing.Color.White
            lines(a).BorderHighlightColor = Drawing.Color.Orange
            lines(a).BorderWidth = 2

            ' The drop list is offset one menu width to the right and one menu height up. For a
            ' menu whose Top is past 100, such as 232 with height 50, the top offset becomes -232
            ' + 100 - 50 = -182.
            lines(a).DropMenuLeftOffset = lines(a).Width
            lines(a).DropMenuTopOffset = -lines(a).Height
            If lines(a).Top > 100 Then lines(a).DropMenuTopOffset = -lines(a).Top + 100 - lines(a).Height


            lines(a).TitleFont = New Drawing.Font("Comic Sans MS", 11, Drawing.FontStyle.Bold, GraphicsUnit.Point)
            lines(a).HeadFont = New Drawing.Font("Comic Sans MS", 11, Drawing.FontStyle.Italic, GraphicsUnit.Point)
            lines(a).NormalFont = New Drawing.Font("Comic Sans MS", 11, Drawing.FontStyle.Regular, GraphicsUnit.Point)
            lines(a).HighlightFont = New Drawing.Font("Comic Sans MS", 11, Drawing.FontStyle.Bold, GraphicsUnit.Point)

            lines(a).TitleColor = Drawing.Color.Gray
            lines(a).HeadColor = Drawing.Color.LightGreen
            lines(a).BackColor = Drawing.Color.Black
            lines(a).ActiveColor = Drawing.Color.Orange
            lines(a).InactiveColor = Drawing.Color.OrangeRed

            'agregamos el handler del cambio de seleccion de cada dropmenu
            AddHandler lines(a).SelectionChanged, AddressOf Me.selectionChanged
        Next

    End Sub

    Public Sub signalOn(ByVal i As Integer)
        'habilitamos la opcion correspondiente en todas las lineas
        On Error Resume Next
        ' The loop covers all 16 slots whatever numLines is; calls on empty slots fail and are
        ' skipped by Resume Next. The option number passed is i + 1.
        For j As Integer = 1 To 16
            Me.lines(j).enable(i + 1)
        Next
    End Sub

    Public Sub signalOff(ByVal i As Integer)
        On Error Resume Next
        ' This mirrors signalOn: option i + 1 is disabled on every line that exists.
        For j As Integer = 1 To 16
            Me.lines(j).disable(i + 1)
        Next
    End Sub

    Private Sub selectionChanged(ByVal sender As Object)
        'si algun dropmenu cambio y la matriz esta habilitada, avisamos
        ' a los handlers de change 
        On Error Resume Next
        If EnableRoutingMatriz = True Then
            ' sender.tabindex is late-bound and gives the line number set in createLines.
            RaiseEvent change(index, sender.tabindex)
        End If

    End Sub

    Public Sub show()
        On Error Resume Next
        'mostramos la matriz

        Me.visible = True

        For a As Integer = 1 To numLines
            Me.lines(a).Show()
        Next


    End Sub

    Public Sub hide()
        On Error Resume Next
        'escondemos la matriz

        visible = False
        For a As Integer = 1 To numLines
            Me.lines(a).Hide()
        Next


    End Sub

    Public Function getLine(ByVal i As Integer) As dropMenu
        On Error Resume Next
        ' An index outside 0 to 16 fails and, under Resume Next, the function returns Nothing.
        Return Me.lines(i)
    End Function

    Public Function isVisible() As Boolean
        On Error Resume Next
        Return Me.visible
    End Function

    'funciones para dar y quitar el foco a un label ...
    Private Sub focusLabel(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' The label's TabIndex picks a group: 1 to 8 and 17 to 20 highlight only that label, 9 to
        ' 16 highlight all eight together, and 21 and 22 highlight as a pair.
        Dim index As Integer = sender.tabindex

        If EnableRoutingMatriz = True Then
            If index > 0 And index <= 8 Then
                sender.Font = font2
            Else
                If index > 8 And index <= 16 Then
                    For j As Integer = 9 To 16
                        labels(j).Font = font2
                    Next
                Else
                    If index > 16 And index <= 20 Then
                        sender.Font = font2
                    Else
                        If index = 21 Or index = 22 Then
                            labels(21).Font = font2
                            labels(22).Font = font2
                        End If
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' font1 is restored only if the form tied to the label's group is hidden, so a label stays
    ''' highlighted while its form is shown. The forms are inControlForms(index),
    ''' bundlesControlForm, mixerControlForms(index - 16) and noiseControlForm.
    ''' </summary>
    Private Sub unfocusLabel(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim index As Integer = sender.tabindex

        If EnableRoutingMatriz = True Then
            If index > 0 And index <= 8 Then
                If inControlForms(index).Visible = False Then sender.Font = font1
            Else
                If index > 8 And index <= 16 Then
                    If bundlesControlForm.Visible = False Then
                        For j As Integer = 9 To 16
                            labels(j).Font = font1
                        Next
                    End If
                Else
                    If index > 16 And index <= 20 Then
                        If mixerControlForms(index - 16).Visible = False Then sender.Font = font1

                    Else
                        If index = 21 Or index = 22 Then
                            If noiseControlForm.Visible = False Then
                                labels(21).Font = font1
                                labels(22).Font = font1
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The label's TabIndex is passed to showPanel, and only while the matrix is enabled.
    ''' </summary>
    Private Sub clickLabel(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next

        If EnableRoutingMatriz = True Then

            'seleccionamos el panel con el index correspondiente
            showPanel(sender.tabindex)

        End If

    End Sub

    'evento de cambio de seleccion
    Public Event change(ByVal i As Integer, ByVal j As Integer)

End Class
