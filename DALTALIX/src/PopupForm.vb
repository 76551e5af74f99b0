''' <summary>
''' A borderless window that draws its own two-pixel frame, a title label and a close button, and
''' forwards drags over it to the equalizer of one selected input or output control. The frame,
''' label and button are placed in the constructor and placed again in SetBoundsCore on every bounds
''' change, so they follow resizes. setInControl or setOutControl must be called before dragging,
''' and each one zeroes the other index, so the drag handlers run at most one branch. Dragging the
''' title label moves the window using offsets saved on MouseDown and a flag that MouseUp clears.
''' The close button only hides the form.
''' </summary>
Public Class PopupForm

    ''' <summary>
    ''' WithEvents lets the Handles clauses below connect closeButton.Click and the nameLabel mouse
    ''' events.
    ''' </summary>
    Dim WithEvents closeButton As New Button
    Dim WithEvents nameLabel As New Label
    ''' <summary>
    ''' Index into inControls, where 0 means no input control is selected; the drag handlers test it
    ''' before outControlIndex.
    ''' </summary>
    Dim inControlIndex As Integer = 0
    Dim outControlIndex As Integer = 0
    ''' <summary>
    ''' True from a MouseDown on the title label until the next MouseUp; MouseMove moves the window
    ''' only while it is set.
    ''' </summary>
    Dim scrolling As Boolean = False
    ''' <summary>
    ''' Mouse position inside the label at MouseDown, subtracted later so that the grabbed point
    ''' stays under the cursor.
    ''' </summary>
    Dim dragOffsetX As Integer
    Dim dragOffsetY As Integer
    ''' <summary>
    ''' counter throttles window moves, and counter2 throttles drag updates. Both are shared across
    ''' drags and are never reset when a drag starts.
    ''' </summary>
    Dim counter As Integer = 0
    Dim counter2 As Integer = 0
    ''' <summary>
    ''' Plain PictureBoxes filled with borderColor paint the frame, because the form has no system
    ''' border.
    ''' </summary>
    Dim topBorder As New PictureBox
    Dim bottomBorder As New PictureBox
    Dim leftBorder As New PictureBox
    Dim rightBorder As New PictureBox
    Dim borderColor As Drawing.Color
    Dim borderwidth As Integer = 2

    Public Sub New()
        ' With Resume Next, a failing statement here or in any method below is skipped silently
        ' and execution carries on with the next one.
        On Error Resume Next
        InitializeComponent()

        'Seteamos el color de fondo y la forma del borde
        Me.BackColor = lighter(Drawing.Color.LightSlateGray, 2)
        ' Removing the border also removes the system title bar, so moving and closing go through
        ' nameLabel and closeButton.
        Me.FormBorderStyle = FormBorderStyle.None
        ' This must be set before createBorders, which copies borderColor into the strips.
        Me.borderColor = Drawing.Color.Orange

        'creamos los componentes que forman el aspecto
        createBorders()
        ' The button and the label both cover the top 30 pixels, so createCloseButton brings the
        ' button to the front.
        createCloseButton()
        createNameLabel()

        ' Without AllowDrop the form gets no DragOver or DragDrop events, and dragOverFunc and
        ' dragDropFunc would never run.
        Me.AllowDrop = True

    End Sub

    ''' <summary>
    ''' The strips are sized from the form's current Width and Height; later size changes are
    ''' handled by SetBoundsCore.
    ''' </summary>
    Private Sub createBorders()
        On Error Resume Next
        'ubicamos los cuatro bordes alrededor de la forma
        topBorder.SetBounds(0, 0, Me.Width, borderwidth)

        topBorder.Parent = Me
        topBorder.BackColor = Me.borderColor

        ' The bottom strip sits borderwidth pixels above the lower edge, for example at y = 298 on
        ' a form 300 pixels tall.
        bottomBorder.SetBounds(0, Me.Height - borderwidth, Me.Width, borderwidth)
        bottomBorder.Parent = Me
        bottomBorder.BackColor = Me.borderColor

        leftBorder.SetBounds(0, 0, borderwidth, Me.Height)
        leftBorder.Parent = Me
        leftBorder.BackColor = Me.borderColor

        ' The right strip starts at Width - borderwidth, for example at x = 398 on a form 400
        ' pixels wide.
        rightBorder.SetBounds(Me.Width - borderwidth, 0, borderwidth, Me.Height)
        rightBorder.Parent = Me
        rightBorder.BackColor = Me.borderColor

    End Sub

    Private Sub createCloseButton()
        On Error Resume Next
        'seteamos algunas propiedades
        Me.closeButton.Parent = Me
        ' This pins the 70x30 button to the top-right corner, so a form 400 pixels wide puts it at
        ' x = 330.
        Me.closeButton.SetBounds(Me.Width - 70, 0, 70, 30)
        Me.closeButton.Text = "Cerrar"

        'aseguramos que el boton quede al frente
        Me.closeButton.BringToFront()

    End Sub

    Private Sub createNameLabel()
        On Error Resume Next
        'seteamos las propiedades
        Me.nameLabel.Parent = Me
        ' The label spans the full width of the top 30 pixels and acts as the title bar that the
        ' user drags.
        Me.nameLabel.SetBounds(0, 0, Me.Width, 30)

        Me.nameLabel.TextAlign = Drawing.ContentAlignment.MiddleCenter
        ' The text is copied once here; PopupForm_TextChanged keeps it in step afterwards.
        Me.nameLabel.Text = Me.Text
        Me.nameLabel.Font = New Drawing.Font("Times New Roman", 12, Drawing.FontStyle.Bold, GraphicsUnit.Point)

        '.. y le damos un fondo mas oscuro que el de la forma
        Me.nameLabel.BackColor = darker(Me.BackColor, 2)

    End Sub

    ''' <summary>
    ''' Every bounds change goes through here, whether it is a resize, a move or SetBounds, so the
    ''' children are placed again using the requested width and height.
    ''' </summary>
    Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As System.Windows.Forms.BoundsSpecified)
        On Error Resume Next
        ' The base call comes first so the form's own bounds are applied before the children are
        ' placed.
        MyBase.SetBoundsCore(x, y, width, height, specified)

        'reubicamos el boton, el label y los bordes
        Me.closeButton.SetBounds(width - 70, 0, 70, 30)
        Me.nameLabel.SetBounds(0, 0, width, 30)

        Me.topBorder.SetBounds(0, 0, width, borderwidth)
        Me.bottomBorder.SetBounds(0, height - borderwidth, width, borderwidth)
        Me.leftBorder.SetBounds(0, 0, borderwidth, height)
        Me.rightBorder.SetBounds(width - borderwidth, 0, borderwidth, height)

    End Sub

    ''' <summary>
    ''' Hiding keeps the form and its state, including the selected control indexes, so it can be
    ''' shown again.
    ''' </summary>
    Private Sub closeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles closeButton.Click
        On Error Resume Next
        'escondemos la forma cuando se hace click al boton
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' The strips get borderColor again, and the label is darkened from the new back color by a
    ''' factor of 6, not the 2 used in createNameLabel.
    ''' </summary>
    Private Sub PopupForm_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        On Error Resume Next
        'seteamos el color del borde
        Me.topBorder.BackColor = Me.borderColor
        Me.bottomBorder.BackColor = Me.borderColor
        Me.leftBorder.BackColor = Me.borderColor
        Me.rightBorder.BackColor = Me.borderColor

        'seteamos un color para el namelabel
        Me.nameLabel.BackColor = darker(Me.BackColor, 6)

    End Sub

    Private Sub PopupForm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        On Error Resume Next
        'si el texto cambia, tambien actualizamos el label
        Me.nameLabel.Text = Me.Text
    End Sub

    ''' <summary>
    ''' Choosing an input control clears the output index, so only the input branch of the drag
    ''' handlers will run.
    ''' </summary>
    Public Sub setInControl(ByVal index As Integer)
        On Error Resume Next
        'elegimos el control de entrada activo
        'y dejamos el de salida en cero
        inControlIndex = index
        outControlIndex = 0
    End Sub
    ''' <summary>
    ''' Choosing an output control clears the input index, so only the output branch of the drag
    ''' handlers will run.
    ''' </summary>
    Public Sub setOutControl(ByVal index As Integer)
        On Error Resume Next
        'elegimos el control de salida activo
        'y dejamos el de entrada en cero
        outControlIndex = index
        inControlIndex = 0
    End Sub

    ''' <summary>
    ''' The DragOver handler turns the drag position into a point relative to the equalizer picture
    ''' and checks that it lies inside the picture. It then moves the band that signMovingIndex
    ''' names and calls chooseBand with that band's number from 1 to 7.
    ''' </summary>
    Private Sub dragOverFunc(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        On Error Resume Next

        'si tenemos el input control ...
        If inControlIndex <> 0 Then

            'obtenemos algunas variables
            Dim i As Integer
            ' e.X and e.Y are screen coordinates. Subtracting the picture offsets and the form's
            ' Left and Top gives a point relative to the picture.
            Dim point As New Drawing.Point(e.X, e.Y)
            point.X = point.X - inControls(inControlIndex).equalizer.getPicLeft() - Me.Left
            point.Y = point.Y - inControls(inControlIndex).equalizer.getPicTop() - Me.Top
            i = inControls(inControlIndex).equalizer.signMovingIndex

            '..contamos los eventos para no redibujar en cada uno
            counter2 = counter2 + 1
            If counter2 >= 30 Then counter2 = 0

            ' Skipped events return before e.Effect is set, so their effect is left as it was.
            If counter2 Mod 3 <> 0 Then
                Return

            End If
            e.Effect = DragDropEffects.All
            ' The point must lie at least factor pixels from the left and top edges, and not
            ' beyond the picture's width and height. factor is 4 for indexes 8 to 14 and 3
            ' otherwise.
            Dim factor As Integer = 3
            If i > 7 And i <= 14 Then factor = 4

            If point.X >= factor Then
                If point.Y >= factor Then
                    If point.X <= inControls(inControlIndex).equalizer.getPicWidth Then
                        If point.Y <= inControls(inControlIndex).equalizer.getPicheight Then
                            ' signMovingIndex from 1 to 7 selects the left group, 8 to 14 the
                            ' central group and anything above 14 the right group; each is passed
                            ' as 1 to 7. For example, 10 becomes central band 3 and 17 becomes
                            ' right band 3.
                            If i > 7 And i <= 14 Then
                                If counter2 = 0 Then
                                    inControls(inControlIndex).equalizer.graphicallySetCentral(i - 7, point)
                                Else
                                    inControls(inControlIndex).equalizer.graphicallySetCentralFake(i - 7, point)
                                End If
                            ElseIf i <= 7 Then
                                If counter2 = 0 Then
                                    inControls(inControlIndex).equalizer.graphicallySetLeft(i, point)
                                Else
                                    inControls(inControlIndex).equalizer.graphicallySetLeftFake(i, point)
                                End If
                            Else
                                If counter2 = 0 Then
                                    inControls(inControlIndex).equalizer.graphicallySetRight(i - 14, point)
                                Else
                                    inControls(inControlIndex).equalizer.graphicallySetRightFake(i - 14, point)
                                End If
                            End If

                            ' This reduces i to a band number from 1 to 7 for chooseBand, for
                            ' example 17 becomes 10 and then 3.
                            While i > 7
                                i = i - 7
                            End While

                            inControls(inControlIndex).equalizer.chooseBand(i)
                        End If
                    End If
                End If
            End If

            'si no tenemos el input control pero tenemos el output control
        ElseIf outControlIndex <> 0 Then

            ' This branch shares counter2 but wraps it at 300. It still handles every third event,
            ' and it always calls the Fake setters, so a value is set for real only on drop.
            counter2 = counter2 + 1
            If counter2 >= 300 Then counter2 = 0

            If counter2 Mod 3 <> 0 Then
                Return

            End If
            e.Effect = DragDropEffects.All

            Dim i As Integer
            i = outControls(outControlIndex).equalizer.signMovingIndex

            Dim factor As Integer = 3
            If i > 7 And i <= 14 Then factor = 4

            Dim point As New Drawing.Point(e.X, e.Y)
            point.X = point.X - outControls(outControlIndex).equalizer.getPicLeft() - Me.Left
            point.Y = point.Y - outControls(outControlIndex).equalizer.getPicTop() - Me.Top

            If point.X >= factor Then
                If point.Y >= factor Then
                    If point.X <= outControls(outControlIndex).equalizer.getPicWidth Then
                        If point.Y <= outControls(outControlIndex).equalizer.getPicheight Then
                            If i > 7 And i <= 14 Then
                                outControls(outControlIndex).equalizer.graphicallySetCentralFake(i - 7, point)
                            ElseIf i <= 7 Then
                                outControls(outControlIndex).equalizer.graphicallySetLeftFake(i, point)
                            Else
                                outControls(outControlIndex).equalizer.graphicallySetRightFake(i - 14, point)
                            End If

                            While i > 7
                                i = i - 7
                            End While

                            outControls(outControlIndex).equalizer.chooseBand(i)
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The drop handler repeats the DragOver mapping without throttling and always calls the
    ''' non-Fake setters, for both input and output, to commit the final position.
    ''' </summary>
    Private Sub dragDropFunc(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        On Error Resume Next
        'si hay inputcontrol
        If inControlIndex <> 0 Then

            e.Effect = DragDropEffects.All

            'obtenemos variables
            Dim i As Integer = inControls(inControlIndex).equalizer.signMovingIndex
            Dim point As Drawing.Point
            Dim factor As Integer = 3
            If i > 7 And i <= 14 Then factor = 4

            'calculamos el punto relativo al grafico
            point = New Drawing.Point(e.X, e.Y)
            point.X = point.X - inControls(inControlIndex).equalizer.getPicLeft() - Me.Left
            point.Y = point.Y - inControls(inControlIndex).equalizer.getPicTop() - Me.Top

            If point.X >= factor Then
                If point.Y >= factor Then
                    If point.X <= inControls(inControlIndex).equalizer.getPicWidth Then
                        If point.Y <= inControls(inControlIndex).equalizer.getPicheight Then
                            If i > 7 And i <= 14 Then
                                inControls(inControlIndex).equalizer.graphicallySetCentral(i - 7, point)
                            ElseIf i <= 7 Then
                                inControls(inControlIndex).equalizer.graphicallySetLeft(i, point)
                            Else
                                inControls(inControlIndex).equalizer.graphicallySetRight(i - 14, point)
                            End If

                            While i > 7
                                i = i - 7
                            End While

                            inControls(inControlIndex).equalizer.chooseBand(i)
                        End If
                    End If
                End If
            End If

            'si hay outcontrol ... todo lo mismo
        ElseIf outControlIndex <> 0 Then

            e.Effect = DragDropEffects.All

            'definimos algunas variables
            Dim i As Integer = outControls(outControlIndex).equalizer.signMovingIndex
            Dim factor As Integer = 3
            If i > 7 And i <= 14 Then factor = 4

            '... calculamos el punto relativo al grafico
            Dim point As New Drawing.Point(e.X, e.Y)
            point.X = point.X - outControls(outControlIndex).equalizer.getPicLeft() - Me.Left
            point.Y = point.Y - outControls(outControlIndex).equalizer.getPicTop() - Me.Top

            If point.X >= factor Then
                If point.Y >= factor Then
                    If point.X <= outControls(outControlIndex).equalizer.getPicWidth Then
                        If point.Y <= outControls(outControlIndex).equalizer.getPicheight Then
                            If i > 7 And i <= 14 Then
                                outControls(outControlIndex).equalizer.graphicallySetCentral(i - 7, point)
                            ElseIf i <= 7 Then
                                outControls(outControlIndex).equalizer.graphicallySetLeft(i, point)
                            Else
                                outControls(outControlIndex).equalizer.graphicallySetRight(i - 14, point)
                            End If

                            While i > 7
                                i = i - 7
                            End While

                            outControls(outControlIndex).equalizer.chooseBand(i)
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    Private Sub namelabel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nameLabel.MouseDown
        On Error Resume Next

        'empezamos a arrastrar y guardamos los offsets
        If Not scrolling Then
            ' The offsets are relative to the label, which sits at the form's top-left corner.
            dragOffsetX = e.X
            dragOffsetY = e.Y
            scrolling = True
        End If

    End Sub


    Private Sub namelabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nameLabel.MouseMove
        On Error Resume Next
        'movemos el form si el namelabel se esta presionando y se mueve
        Dim newformLeft As Integer = Me.Left + e.X - dragOffsetX
        Dim newformTop As Integer = Me.Top + e.Y - dragOffsetY

        ' Only every third MouseMove while dragging moves the window; between moves the form stays
        ' where it is.
        If scrolling Then            'movemos solo cada tercer evento
            counter += 1
            If counter = 3 Then
                counter = 0
                Me.SetBounds(newformLeft, newformTop, Me.Width, Me.Height)
            End If
        End If

    End Sub

    Private Sub namelabel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nameLabel.MouseUp
        On Error Resume Next
        'no estamos arrastrando
        scrolling = False
    End Sub

End Class
