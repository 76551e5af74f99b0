''' <summary>
''' Vertical fader control. It paints its bar, tick marks and an optional zero line on itself, while
''' the draggable knob (a PictureBox), the numeric text box and the title label are sibling controls
''' placed on the same parent and repositioned in parent coordinates on every paint. onPaint derives
''' highPoint and lowPoint, the knob-centre rows for max and min, and then position, the knob's
''' offset below highPoint, from the current value; the drag handlers run the inverse mapping.
''' setValue is the one path that clamps, rounds, moves the knob, updates the text box and raises
''' ValueChanged, while the Value property only stores and repositions. The geometry comes from the
''' last paint, so a value set before the first paint is placed correctly only once onPaint has run.
''' </summary>
Public Class NewController
    Inherits Control

    '//////////////////////
    '/////// variables
    Private WithEvents scroller As New PictureBox

    ''' <summary>
    ''' True from a knob MouseDown until its MouseUp; MouseMove moves the knob only while this is
    ''' set.
    ''' </summary>
    Private scrolling As Boolean
    ''' <summary>
    ''' Y inside the knob where it was grabbed, subtracted in MouseMove so the knob keeps its grip
    ''' point instead of snapping its top edge to the cursor.
    ''' </summary>
    Private dragOffset As Integer
    ''' <summary>
    ''' Rows, in this control's own coordinates, of the knob centre at max and at min, recomputed on
    ''' every paint. Example: Height 250, scHeight 20, text box Up, no label and zero margins give
    ''' 40 and 240, a travel of 200.
    ''' </summary>
    Private highPoint, lowPoint As Integer
    Public index As Integer

    ''' <summary>
    ''' Knob height in pixels; half of it is also kept free at each end of the travel.
    ''' </summary>
    Private scHeight As Integer = 15
    Private skWidth As Integer = 15
    ''' <summary>
    ''' A width of 0 or less skips the outer border.
    ''' </summary>
    Private bxLineWidth As Integer = 3

    Private skColor As Color = Color.Red
    Private scColor As Color = Color.Blue
    Private bxColor As Color = Color.Black
    Private zrColor As Color = Color.Red
    Private tkColor As Color = Color.Black
    ''' <summary>
    ''' Opacity used for the knob and the bar stripes; 255 is fully opaque.
    ''' </summary>
    Private alpha As Double = 255
    ''' <summary>
    ''' Value units between ticks; 0 or less draws no ticks.
    ''' </summary>
    Private tickFreq As Double = 10

    Private showZero As Boolean
    ''' <summary>
    ''' Width minus the left and right margins; the knob, text box and label take this width, and
    ''' the bar and ticks are laid out within it.
    ''' </summary>
    Private actualWidth As Integer
    Private longSkel As Boolean = True
    ' bar extends above and below scroller
    Private scGrad As Boolean = False
    Private skGrad As Boolean = False

    ''' <summary>
    ''' Stored as Integer, so doubles assigned through MaxValue and MinValue are rounded.
    ''' </summary>
    Private max As Integer = 100
    Private min As Integer = 0
    ''' <summary>
    ''' Separate from the base control's enabled state; it gates dragging, the zero click, setValue
    ''' and the Value setter.
    ''' </summary>
    Private EnableScroller As Boolean = True

    Private WithEvents valText As New NumericTextBox
    Private WithEvents titleLab As New Label
    '///////// subclass chooseText is included in the class
    Public Enum chooseText
        No = 0
        Up = 1
        Down = 2
    End Enum

    Private txt As chooseText    'display above or below scroller
    Private lab As Boolean       'display tag into a label

    ''' <summary>
    ''' Pixel offset of the knob centre below highPoint: 0 at max, lowPoint - highPoint at min.
    ''' </summary>
    Private position As Integer
    Private val As Double
    ''' <summary>
    ''' Counts accepted drag moves so that only every third one repositions the knob.
    ''' </summary>
    Private counter = 0

    '/////////////////////////
    '////// constructor

    Public Sub New()
        On Error Resume Next

        AllowDrop = True
        scrolling = False

        valText.TextAlign = HorizontalAlignment.Center
        valText.ShowUnits = True
        valText.PositiveOnly = False
        valText.IntegerOnly = False
        valText.Font = New Font("Times New Roman", 8, FontStyle.Regular, GraphicsUnit.Point)
        ' The box starts disabled even though EnableScroller starts True; only the Enabled
        ' property turns it on.
        valText.Enabled = False
    End Sub

    '/////////////////////////
    '////// properties

    Public Property Enabled As Boolean
        Get
            Return (EnableScroller)
        End Get
        Set(ByVal value As Boolean)
            EnableScroller = value

            ' The text box's enabled state mirrors the flag, so typing is blocked together with
            ' dragging.
            If EnableScroller Then
                valText.Enabled = True
            Else
                valText.Enabled = False
            End If

        End Set
    End Property
    Public Property skeletonWidth() As Integer
        Get
            Return (skWidth)
        End Get
        Set(ByVal val As Integer)
            skWidth = val
            Refresh()
        End Set
    End Property

    Public Property skeletonColor() As Color
        Get
            Return (skColor)
        End Get
        Set(ByVal val As Color)
            skColor = val
            Refresh()
        End Set
    End Property

    Public Property SkeletonColorGraduation() As Boolean
        Get
            Return (skGrad)
        End Get
        Set(ByVal val As Boolean)
            skGrad = val
            Refresh()
        End Set
    End Property

    Public Property scrollHeight() As Integer
        Get
            Return (scHeight)
        End Get
        Set(ByVal val As Integer)
            scHeight = val
            Refresh()
        End Set
    End Property

    Public Property scrollColor() As Color
        Get
            Return (scColor)
        End Get
        Set(ByVal val As Color)
            scColor = val
            Refresh()
        End Set
    End Property

    Public Property ScrollColorGraduation() As Boolean
        Get
            Return (scGrad)
        End Get
        Set(ByVal val As Boolean)
            ' No Refresh here; the gradient appears on the next paint.
            scGrad = val

        End Set
    End Property

    Public Property boxColor() As Color
        Get
            Return (bxColor)
        End Get
        Set(ByVal val As Color)
            bxColor = val
            Refresh()
        End Set
    End Property


    Public Property zeroColor() As Color
        Get
            Return (zrColor)
        End Get
        Set(ByVal val As Color)
            zrColor = val
            Refresh()
        End Set
    End Property

    Public Property TickColor() As Color
        Get
            Return (tkColor)
        End Get
        Set(ByVal val As Color)
            ' No Refresh here; the new tick colour appears on the next paint.
            tkColor = val
        End Set
    End Property

    Public Property Value() As Double
        Get
            Return (val)
        End Get
        Set(ByVal value As Double)
            If EnableScroller Then
                ' CInt rounds to a whole number, with .5 going to the even neighbour (2.5 becomes
                ' 2). The value is not clamped to min..max here and no ValueChanged is raised.
                val = CInt(value)
                ' check that max-min is not 0
                If max - min > 0 Then
                    Try
                        ' Example: travel 200, max 12, min -100, val 0 gives 200 * 12 / 112 ≈
                        ' 21.4, stored as 21. onPaint recomputes this from fresh geometry anyway.
                        position = (lowPoint - highPoint) * (max - val) / (max - min)
                    Catch ex As Exception
                        ' Any exception is shown as a message box listing the operands instead of
                        ' propagating.
                        MsgBox("lowpoint: " & lowPoint & ", highpoint: " & highPoint & ", max: " & max & ", min: " & min & ", val: " & val)
                    End Try
                Else
                    Position = 0
                End If
                Refresh()
            End If
        End Set
    End Property
    Public Property MaxValue() As Double
        Get
            Return (max)
        End Get
        Set(ByVal value As Double)
            ' Same mapping as the Value setter; with an empty range the knob is pinned at the top
            ' row.
            max = value

            ' check that max-min is not 0
            If (max - min) <> 0 Then
                Position = (lowPoint - highPoint) * (max - val) / (max - min)
            Else
                Position = 0
            End If

            Refresh()
        End Set
    End Property
    Public Property MinValue() As Double
        Get
            Return (min)
        End Get
        Set(ByVal value As Double)
            ' Same recomputation as MaxValue, so either bound can be set first.
            min = value

            ' check that max-min is not 0
            If (max - min) <> 0 Then
                Position = (lowPoint - highPoint) * (max - val) / (max - min)
            Else
                Position = 0
            End If
            Refresh()
        End Set
    End Property

    Public Property LongSkeleton() As Boolean
        Get
            Return (longSkel)
        End Get
        Set(ByVal value As Boolean)
            longSkel = value
            Refresh()
        End Set
    End Property

    Public Property ShowValue() As chooseText
        Get
            Return (txt)
        End Get
        Set(ByVal val As chooseText)
            txt = val
            Refresh()
        End Set
    End Property

    Public Property ShowLabel() As Boolean
        Get
            Return (lab)
        End Get
        Set(ByVal val As Boolean)
            ' No Refresh here; the label appears or disappears on the next paint.
            lab = val
        End Set
    End Property

    Public Property BorderWidth() As Integer
        Get
            Return (bxLineWidth)
        End Get
        Set(ByVal val As Integer)
            bxLineWidth = val
            Refresh()
        End Set
    End Property

    Public Property TickFrequency() As Integer
        Get
            ' The getter converts the Double field to Integer.
            Return (tickFreq)
        End Get
        Set(ByVal freq As Integer)
            tickFreq = freq
            Refresh()
        End Set
    End Property

    Public Property PointZero() As Boolean
        Get
            Return (showZero)
        End Get
        Set(ByVal val As Boolean)
            showZero = val
            Refresh()
        End Set
    End Property
    Public Property TextBox() As TextBox
        Get
            ' Exposes the NumericTextBox so owners can style it, as noiseControl does with its
            ' BackColor.
            Return (valText)
        End Get
        Set(ByVal val As TextBox)
            valText = val
        End Set
    End Property
    Public Property Label() As Label
        Get
            ' Its text is overwritten with Name on every paint while ShowLabel is on.
            Return (titleLab)
        End Get
        Set(ByVal val As Label)
            titleLab = val
        End Set
    End Property

    '///////// overriding the onPaint
    Protected Overrides Sub onPaint(ByVal e As Windows.Forms.PaintEventArgs)

        ' for performance
        On Error Resume Next

        ' initialization
        actualWidth = Width - Margin.Left - Margin.Right      ' doesn't account for possible text box width 
        ' A visible text box reserves 30 px above or below the knob travel.
        If txt = chooseText.No Then                           ' top and bottom margins are adjusted for text space
            highPoint = scHeight / 2
            lowPoint = Height - scHeight / 2
        ElseIf txt = chooseText.Up Then
            highPoint = scHeight / 2 + 30
            lowPoint = Height - scHeight / 2
        ElseIf txt = chooseText.Down Then
            highPoint = scHeight / 2
            lowPoint = Height - scHeight / 2 - 30
        End If

        ' for label
        If lab = True Then
            ' The label reserves 25 px more at the top (20 px label + 5 px gap), matching the
            ' SetBounds calls further down.
            highPoint = highPoint + 20 + 5
        End If

        highPoint = highPoint + Margin.Top
        ' Both vertical margins come off lowPoint. Example with Margin 5 on all sides: highPoint
        ' moves down 5 and lowPoint up 10.
        lowPoint = lowPoint - Margin.Top - Margin.Bottom

        Dim skTop As Integer
        Dim skHeight As Integer
        If Not longSkel Then                                   ' skeleton extends between extreme positions of scroller
            skTop = highPoint
            skHeight = lowPoint - highPoint
        Else
            ' Example: highPoint 40, lowPoint 240 and scHeight 20 give a bar from row 30 to row
            ' 250, overhanging each end of the travel by half a knob.
            skTop = highPoint - CInt(scHeight / 2)               ' skeleton extends above and below maximum and minimum values
            skHeight = lowPoint - highPoint + scHeight
        End If

        ' initialization of scroller 
        If max - min <> 0 Then
            ' position is rebuilt from val on every paint, so the knob follows changes of size,
            ' range or margins.
            position = (lowPoint - highPoint) * (max - val) / (max - min)
        Else
            position = 0
        End If

        Dim gr As Graphics = e.Graphics
        Dim penWidth As Integer = 4
        Dim pen As Pen = New Pen(Color.Black, penWidth)
        Dim brush1 As SolidBrush = New SolidBrush(BackColor)

        ' Clears the whole surface before drawing.
        gr.FillRectangle(brush1, 0, 0, Width, Height)

        ' draw ticks if required

        If tickFreq > 0 Then

            pen.Width = 1
            pen.Color = tkColor

            ' Each tick spans half the gap beside the bar. Example: actualWidth 55 and skWidth 10
            ' leave a 22.5 px gap on each side and give ticks 11 px long, drawn inward from both
            ' edges.
            Dim delta As Integer = (actualWidth - skWidth) / 4
            Dim pointer As Double
            Dim point As Integer

            ' Ticks start on the row where the value is zero and step tickFreq units at a time,
            ' first downward then upward, so one tick always falls on zero. One step is tickFreq /
            ' (max - min) of the knob travel, lowPoint - highPoint, so each tick sits on its value's
            ' row even when the long bar overhangs the travel.
            pointer = CInt(highPoint + (lowPoint - highPoint) * max / (max - min))
            Do While pointer < skTop + skHeight
                point = pointer
                gr.DrawLine(pen, Margin.Left, point, Margin.Left + delta, point)
                gr.DrawLine(pen, Margin.Left + actualWidth - delta, point, Margin.Left + actualWidth, point)
                pointer = pointer + tickFreq / (max - min) * (lowPoint - highPoint)
            Loop

            ' Only for the short bar: if the last downward step passed the bar's bottom edge by
            ' less than 0.75 of a tick spacing (measured here with skHeight), an extra tick marks
            ' the bottom edge.
            If (pointer - (skTop + skHeight) < 0.75 * tickFreq * skHeight / (max - min)) And Not longSkel Then
                gr.DrawLine(pen, Margin.Left, skTop + skHeight, Margin.Left + delta, skTop + skHeight)
                gr.DrawLine(pen, Margin.Left + actualWidth - delta, skTop + skHeight, Margin.Left + actualWidth, skTop + skHeight)
            End If

            ' Restarts on the zero row and walks upward, so the zero tick is drawn by both loops.
            pointer = CInt(highPoint + (lowPoint - highPoint) * max / (max - min))
            Do While pointer > skTop
                point = pointer
                gr.DrawLine(pen, Margin.Left, point, Margin.Left + delta, point)
                gr.DrawLine(pen, Margin.Left + actualWidth - delta, point, Margin.Left + actualWidth, point)
                pointer = pointer - tickFreq / (max - min) * (lowPoint - highPoint)
            Loop

            ' Same end-tick rule as for the bottom edge, applied to the top edge.
            If (skTop - pointer < 0.75 * tickFreq * skHeight / (max - min)) And Not longSkel Then
                gr.DrawLine(pen, Margin.Left, skTop, Margin.Left + delta, skTop)
                gr.DrawLine(pen, Margin.Left + actualWidth - delta, skTop, Margin.Left + actualWidth, skTop)
            End If

        End If


        ' draw skeleton 

        brush1.Color = skColor

        ' Base fill of the bar, centred horizontally within actualWidth.
        gr.FillRectangle(brush1, Margin.Left + CInt((actualWidth - skWidth) / 2), skTop, skWidth, skHeight)

        ' is color graduation to be applied?

        If skGrad Then

            ' Five passes draw ever narrower, lighter stripes centred on the bar. Pass i covers (1
            ' - i/5) of the bar width at lightening level 2i, so the centre ends up lightest and
            ' pass 5 has zero width.
            For i As Integer = 1 To 5

                brush1.Color = Color.FromArgb(alpha, lighter(skColor.R, 2 * i), lighter(skColor.G, 2 * i), lighter(skColor.B, 2 * i))

                gr.FillRectangle(brush1, Margin.Left + CInt((actualWidth - skWidth + skWidth * i / 5) / 2), skTop, CInt(skWidth * (1 - i / 5)), skHeight)

            Next

        End If


        ' point out zero if required and if scale includes zero 
        ' the zero is pointed out by a small line crossing the skeleton

        If showZero And max * min < 0 Then

            ' The zero row uses the same formula as the tick start. The strict product < 0
            ' requires the range to straddle zero, so a min of 0 draws no line.
            pen.Color = zrColor
            pen.Width = 3

            gr.DrawLine(pen, Margin.Left + CInt((actualWidth - skWidth) / 2), highPoint + CInt((lowPoint - highPoint) * max / (max - min)), Margin.Left + CInt((actualWidth - skWidth) / 2) + skWidth, highPoint + CInt((lowPoint - highPoint) * max / (max - min)))

        End If

        ' setting the scroller into the Picturebox and positioning the Picturebox

        scroller.SetBounds(Left + Margin.Left, Top + position + highPoint - CInt(scHeight / 2), actualWidth, scHeight)
        ' The knob belongs to this control's parent, so the bounds above add Left and Top to
        ' convert to parent coordinates, with the knob centre at Top + highPoint + position.
        scroller.Parent = Parent

        ' A fresh knob image sized to the knob is built on every paint.
        Dim bm As Bitmap = New Bitmap(actualWidth, scHeight)


        Dim grafx As Graphics = Graphics.FromImage(bm)

        brush1.Color = Color.FromArgb(alpha, scColor.R, scColor.G, scColor.B)

        ' drawing the picto brush..
        grafx.FillRectangle(brush1, 0, 0, actualWidth, scHeight)

        ' is color graduation to be applied?

        If scGrad Then

            ' Ten passes draw vertically centred bands, each shorter and lighter. Pass i starts at
            ' scHeight * i / 20 and is scHeight * (1 - i / 10) tall, so the middle row ends up
            ' lightest.
            For i As Integer = 1 To 10

                brush1.Color = Color.FromArgb(alpha, lighter(scColor.R, i), lighter(scColor.G, i), lighter(scColor.B, i))

                grafx.FillRectangle(brush1, 0, CInt(scHeight * i / 20), actualWidth, scHeight - CInt(scHeight * i / 10))

            Next
        End If


        ' The previous knob image is released before the new one takes its place.
        If scroller.Image IsNot Nothing Then scroller.Image.Dispose()
        ' The scroller now owns the bitmap; only the drawing surface is released.
        scroller.Image = bm
        grafx.Dispose()
        ' Keeps the knob above this control, which it overlaps on the shared parent.
        scroller.BringToFront()

        ' draw the big rectangle

        If bxLineWidth > 0 Then

            pen.Width = bxLineWidth
            pen.Color = bxColor

            ' The border is drawn around the whole control, not only around the area inside the
            ' margins.
            gr.DrawRectangle(pen, 0, 0, Width, Height)

        End If

        ' display the numericbox at the neccesary position if required

        If txt = chooseText.Up Then
            valText.Visible = True
            ' The box also lives on the parent. It is aligned with the knob and is 20 px tall
            ' inside the 30 px reserved above.
            valText.Parent = Parent

            If lab = False Then
                valText.SetBounds(Margin.Left + Left, Top + 5, actualWidth, 20)
            Else
                ' With a label the box sits below it: the label occupies Top + 5 to Top + 25 and
                ' the box starts at Top + 30.
                valText.SetBounds(Margin.Left + Left, Top + 5 + 20 + 5, actualWidth, 20)
            End If


            valText.BringToFront()
            valText.setValue(val)

        ElseIf txt = chooseText.Down Then
            valText.Visible = True
            valText.Parent = Parent

            If lab = False Then
                ' Bottom placement: the box starts 25 px above the control's bottom edge.
                valText.SetBounds(Margin.Left + Left, Top + Height - 25, actualWidth, 20)
            Else
                ' The label sits at the top, so the box below stays at the bottom.
                valText.SetBounds(Margin.Left + Left, Top + Height - 25, actualWidth, 20)
            End If

            valText.BringToFront()
            valText.setValue(val)

        ElseIf txt = chooseText.No Then

            ' Hidden again on every paint, including after Show made it visible.
            valText.Visible = False

        End If

        ' display the label if required

        If lab = True Then
            titleLab.Visible = True
            titleLab.Parent = Parent
            titleLab.SetBounds(Margin.Left + Left, Top + 5, actualWidth, 20)
            titleLab.BringToFront()
            ' The caption is the control's Name, reapplied on every paint.
            titleLab.Text = Name
        Else
            titleLab.Visible = False
        End If

        pen.Dispose()
        brush1.Dispose()
    End Sub

    '//////////////////
    '///// scroller

    Private Sub scroller_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles scroller.MouseDown
        ' for performance
        On Error Resume Next

        If EnableScroller Then
            If Not scrolling Then
                ' Only the first press of a drag records the grip point.
                dragOffset = e.Y
                scrolling = True
            End If
        End If

    End Sub

    Private Sub NewController_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' for performance
        On Error Resume Next

        If EnableScroller Then
            ' let the scroller jump to zero (when zero is shown... necessity of Y>5)

            If showZero And max * min < 0 Then
                ' A click on the control within 5 px of the zero row (control coordinates) jumps
                ' to 0 through setValue, so ValueChanged is raised.
                If Math.Abs(e.Y - CInt(highPoint + (lowPoint - highPoint) * max / (max - min))) < 5 Then
                    setValue(0)
                End If
            End If
        End If

    End Sub


    Private Sub scroller_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles scroller.MouseMove

        Dim scTop As Integer
        ' for performance
        On Error Resume Next

        ' Proposed new knob top in parent coordinates, keeping the grip offset.
        scTop = scroller.Top + e.Y - dragOffset

        If EnableScroller Then

            ' mouse captured handling
            If scrolling And scTop >= Top + highPoint - scHeight And scTop <= Top + lowPoint Then

                ' Moves are accepted while the proposed top lies between half a knob above the
                ' travel and half a knob below it; of those, only every third one is acted on.
                counter = counter + 1
                If counter = 3 Then
                    counter = 0
                    ' Clamps the knob top between Top + highPoint - scHeight/2 and Top + lowPoint
                    ' - scHeight/2, so the knob centre stays within the travel.
                    scroller.SetBounds(Left + Margin.Left, Math.Min(Math.Max(scroller.Top + e.Y - dragOffset, Top + highPoint - CInt(scHeight / 2)), Top + lowPoint - CInt(scHeight / 2)), actualWidth, scHeight)

                    ' Inverse of the placement rule: the knob centre offset below highPoint.
                    position = scroller.Top - Top - highPoint + CInt(scHeight / 2)
                    Dim val As Double
                    ' Example: travel 200, position 50, max 12, min -100 gives 12 - 112 * 50 / 200
                    ' = -16. This local shadows the field, which is reached as Me.val.
                    val = max - ((max - min) * position) / (lowPoint - highPoint)


                    ' check thresholds 
                    If val > max Then
                        val = max
                    ElseIf val < min Then
                        val = min
                    End If

                    ' value has changed.. 
                    If val <> Me.val Then
                        ' setValue rounds, sets scroller.Top again from the rounded value, and
                        ' raises ValueChanged.
                        setValue(val)
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub scroller_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles scroller.MouseUp
        ' for performance
        On Error Resume Next

        If EnableScroller Then
            ' Ends the drag; the next knob MouseDown records a new grip point.
            scrolling = False
        End If
    End Sub

    '///////////////////
    '////// subs

    Private Sub setValue(ByVal newValue As Double)
        ' for performance
        On Error Resume Next

        If EnableScroller Then
            ' Clamp first, then round, so the stored value always lies within min..max.
            If newValue > max Then
                newValue = max
            ElseIf newValue < min Then
                newValue = min
            End If

            ' Rounding example: 7.5 becomes 8 and -3.5 becomes -4, following the
            ' round-half-to-even rule of CInt.
            newValue = CInt(newValue)
            ''''' value changed
            If newValue <> val Then
                val = newValue

                If (max - min) <> 0 Then
                    position = (lowPoint - highPoint) * (max - val) / (max - min)
                Else
                    position = 0
                End If

                ' Places the knob centre by the same rule as onPaint.
                scroller.Top = Top + highPoint + position - scHeight / 2

                valText.setValue(val)

                RaiseEvent ValueChanged(Me)     ' event of value change
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves a colour channel toward 255 by dividing its distance from white by 1 + level/10.
    ''' Example: 169 at level 10 gives 255 - 86/2 = 212; level 0 returns the channel unchanged.
    ''' </summary>
    Private Function lighter(ByVal initial As Integer, ByVal level As Double) As Integer
        On Error Resume Next
        Return (255 - CInt((255 - initial) / (1 + level / 10)))
    End Function

    Private Function darker(ByVal initial As Integer, ByVal level As Double) As Integer
        On Error Resume Next
        ' Scales a channel toward 0 by the same factor; 200 at level 10 gives 100.
        Return (initial / (1 + level / 10))
    End Function
    '////// events

    Public Event ValueChanged(ByVal sender As Object)

    '///////////////////
    '///////// public subs

    Public Sub Show()
        On Error Resume Next
        Visible = True
        ' The knob, box and label sit on the parent, not inside this control, so they need
        ' toggling separately. The box shown here is hidden again on the next paint when ShowValue
        ' is No.
        scroller.Visible = True
        valText.Visible = True
        titleLab.Visible = lab
    End Sub

    Public Sub Hide()
        On Error Resume Next
        Visible = False
        scroller.Visible = False
        valText.Visible = False
        ' Hides every sibling, whatever ShowLabel and ShowValue say.
        titleLab.Visible = False
    End Sub
    '/////// event handlers

    ' .....in order to prevent the user to write other things than integer, a handler 'valText_LostFocus' had been defined for the event 'LostFocus': if the LostFocus() event is triggered, then the 'valText_LostFocus' is called: it compares the typed input with the stored value... if they differ, it displays the stored value again
    Private Sub valText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles valText.LostFocus
        ' Text that is no number (an empty box, "abc") leaves input at 0 and is replaced below.
        On Error Resume Next
        Dim input As Integer = 0
        Dim input_string As String = ""

        input_string = valText.Text.Trim()
        ' Strips the "dB" suffix the box displays. Example: "-20dB" becomes -20, and the text is
        ' kept if that equals val; otherwise the stored value plus "dB" is written back.
        input_string = input_string.Replace("d", "")
        input_string = input_string.Replace("B", "")
        input = CInt(input_string)
        If input <> val Or Not IsNumeric(input_string) Then

            valText.Text = val.ToString() & "dB"
        End If
    End Sub

    Private Sub valText_ValueChanged() Handles valText.ValueChanged
        On Error Resume Next
        If EnableScroller Then
            ' Typed values go through setValue, so they are clamped, rounded and raise
            ' ValueChanged.
            setValue(valText.getValue())
        End If
    End Sub
End Class
