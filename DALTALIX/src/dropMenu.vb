' Implements a drop-down menu as a control that puts its visible parts on its own parent. The
' header is three parts: a title label on the top half, a label on the bottom half showing the
' chosen option, and a picture box behind both in the border color. Each option is kept twice,
' once as an element in a 1-based Collection and once as a Label in a parallel array at the same
' position, with its TabIndex set to that position so handlers can find the element from the
' sender. A click, or a mouse enter unless DropOnClickOnly is set, lays the option labels out
' below the header and shows them. Mouse moves over the header record its screen position, and the
' leave handlers compare the pointer against it to decide when to hide the list.
Imports System.Windows

Public Class dropMenu
    Inherits System.Windows.Forms.Control
    Public Event SelectionChanged(ByVal sender As Object)

    ''' <summary>
    ''' The labs array has slots 0 to 40; options use slots 1 to MAX_CHOICES and slot 0 is never
    ''' filled by add.
    ''' </summary>
    Private Const MAX_CHOICES As Integer = 40
    ''' <summary>
    ''' Screen coordinates of the header, written by the two header MouseMove handlers and read by
    ''' both leave tests; they stay 0 until the pointer has moved over the header.
    ''' </summary>
    Private upperPoint As Integer
    Private leftPoint As Integer
    ''' <summary>
    ''' 1-based position of the chosen option, or 0 after an out-of-range value is given to
    ''' Selection.
    ''' </summary>
    Private sel As Integer
    Private virtualSel As Integer
    ''' <summary>
    ''' Number of options, which is also the highest filled slot in labs and equals elements.Count.
    ''' </summary>
    Private num As Integer = 0
    Private activeSize As Integer
    Private inactiveSize As Integer
    ''' <summary>
    ''' Header height plus the heights of all options, so it is the list's bottom edge measured from
    ''' the control's top, without topOff. Example: headSize 50 and two enabled options of 25 give
    ''' 100.
    ''' </summary>
    Private totalSize As Integer = 0
    ''' <summary>
    ''' Taken from the control's Height in New and again on every resize.
    ''' </summary>
    Private headSize As Integer
    Private backGround As New System.Windows.Forms.PictureBox
    Private focusedLabel As Integer = 0
    Private inactiveAvailable As Boolean
    Private needClick As Boolean
    Private leftOff As Integer
    Private topOff As Integer
    Private tit As String
    Private WithEvents titleLab As New System.Windows.Forms.Label
    Private WithEvents headLab As New System.Windows.Forms.Label
    Private labs(MAX_CHOICES) As System.Windows.Forms.Label
    Private titFont As System.Drawing.Font
    Private hdFont As System.Drawing.Font
    Private titColor As System.Drawing.Color
    Private hdColor As System.Drawing.Color
    Private actColor As System.Drawing.Color
    Private inactColor As System.Drawing.Color
    Private boxColor As System.Drawing.Color
    Private boxWidth As Integer
    Private boxHighlightColor As System.Drawing.Color
    Private focusedFont As System.Drawing.Font
    Private unfocusedFont As System.Drawing.Font
    ''' <summary>
    ''' Starts True, so hovering does not drop the list until close has run once; a click drops it
    ''' at any time.
    ''' </summary>
    Private open As Boolean
    ''' <summary>
    ''' The enabled flag is fixed when the option is added and decides both the option's height and
    ''' whether it can be chosen.
    ''' </summary>
    Private Structure element
        Dim name As String
        Dim index As Integer
        Dim enabled As Boolean
    End Structure
    Private counter As Integer = 0
    Private elements As New Collection
    ''' <summary>
    ''' Starts False, so the click, enter and leave handlers all return at once until Enabled is set
    ''' to True.
    ''' </summary>
    Private EnableDropMenu As Boolean = False

    ''' <summary>
    ''' Declared without Overrides, so it hides the base Control.Enabled; it only sets the flag the
    ''' menu's handlers check.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Enabled = EnableDropMenu
        End Get
        Set(ByVal ena As Boolean)
            EnableDropMenu = ena
        End Set
    End Property


    Public Property Selection() As Integer
        Get
            Selection = sel
        End Get
        Set(ByVal i As Integer)
            ' Accepts 0 to num and stores 0 for anything else; for example, 5 with three options
            ' stores 0.
            If i >= 0 And i <= num Then
                sel = i
            Else
                sel = 0
            End If
            ' Raised even when the value does not change; selectionChangeHandler listens for it
            ' and copies the option's text into the header.
            RaiseEvent SelectionChanged(Me)
        End Set
    End Property

    Public Event SecondarySelectionChanged(ByVal sender As Object)
    ''' <summary>
    ''' Typed Object but kept in an Integer field, so the value must convert to a number; setting it
    ''' changes the header text without changing Selection.
    ''' </summary>
    Public Property SecondarySelection() As Object
        Get
            SecondarySelection = virtualSel
        End Get
        Set(ByVal ss As Object)
            virtualSel = ss
            RaiseEvent SecondarySelectionChanged(Me)
        End Set
    End Property
    Public Property NormalFont() As System.Drawing.Font
        Get
            NormalFont = unfocusedFont
        End Get
        Set(ByVal fnt As System.Drawing.Font)
            unfocusedFont = fnt
            ' Unlike the other font and color setters, this one reapplies at once to every
            ' existing option label.
            updateFonts()
        End Set
    End Property
    Public Property HighlightFont() As System.Drawing.Font
        Get
            HighlightFont = focusedFont
        End Get
        Set(ByVal fnt As System.Drawing.Font)
            ' Used only when the pointer next enters an option label.
            focusedFont = fnt
        End Set
    End Property
    Public Property TitleFont() As System.Drawing.Font
        Get
            TitleFont = titFont
        End Get
        Set(ByVal fnt As System.Drawing.Font)
            titFont = fnt
        End Set
    End Property
    Public Property HeadFont() As System.Drawing.Font
        Get
            HeadFont = hdFont
        End Get
        Set(ByVal fnt As System.Drawing.Font)
            hdFont = fnt
        End Set
    End Property
    Public Property TitleColor() As System.Drawing.Color
        Get
            TitleColor = titColor
        End Get
        Set(ByVal cl As System.Drawing.Color)
            titColor = cl
            ' The title and head colors go to their labels at once; the other colors take effect
            ' at the next add or drop.
            titleLab.ForeColor = titColor
        End Set
    End Property
    Public Property HeadColor() As System.Drawing.Color
        Get
            HeadColor = hdColor
        End Get
        Set(ByVal cl As System.Drawing.Color)
            hdColor = cl
            headLab.ForeColor = hdColor
        End Set
    End Property
    ''' <summary>
    ''' Applied when options are added and each time drop runs.
    ''' </summary>
    Public Property ActiveColor() As System.Drawing.Color
        Get
            ActiveColor = actColor
        End Get
        Set(ByVal cl As System.Drawing.Color)
            actColor = cl
        End Set
    End Property
    Public Property InactiveColor() As System.Drawing.Color
        Get
            InactiveColor = inactColor
        End Get
        Set(ByVal cl As System.Drawing.Color)
            inactColor = cl
        End Set
    End Property
    ''' <summary>
    ''' Fills the picture box behind the header; the header labels sit BorderWidth pixels inside it,
    ''' so this color shows as a frame.
    ''' </summary>
    Public Property BorderColor() As System.Drawing.Color
        Get
            BorderColor = boxColor
        End Get
        Set(ByVal cl As System.Drawing.Color)
            boxColor = cl
        End Set
    End Property
    Public Property BorderHighlightColor() As System.Drawing.Color
        Get
            BorderHighlightColor = boxHighlightColor
        End Get
        Set(ByVal cl As System.Drawing.Color)
            boxHighlightColor = cl
        End Set
    End Property
    ''' <summary>
    ''' Sets how far the header labels are inset from the picture box, and also the inset of the
    ''' header area in the mouse-leave test.
    ''' </summary>
    Public Property BorderWidth() As Integer
        Get
            BorderWidth = boxWidth
        End Get
        Set(ByVal i As Integer)
            boxWidth = i
        End Set
    End Property
    ''' <summary>
    ''' When True, a mouse enter no longer drops the list and only a click does.
    ''' </summary>
    Public Property DropOnClickOnly() As Boolean
        Get
            DropOnClickOnly = needClick
        End Get
        Set(ByVal bo As Boolean)
            needClick = bo
        End Set
    End Property
    ''' <summary>
    ''' When True, disabled options can also be highlighted and chosen.
    ''' </summary>
    Public Property AllowChooseInactive() As Boolean
        Get
            AllowChooseInactive = inactiveAvailable
        End Get
        Set(ByVal bo As Boolean)
            inactiveAvailable = bo
        End Set
    End Property
    ''' <summary>
    ''' Option heights used by add, drop and the resize handler; a change applies at the next
    ''' layout.
    ''' </summary>
    Public Property ActiveLabelHeight() As Integer
        Get
            ActiveLabelHeight = activeSize
        End Get
        Set(ByVal i As Integer)
            activeSize = i
        End Set
    End Property
    Public Property InactiveLabelHeight() As Integer
        Get
            InactiveLabelHeight = inactiveSize
        End Get
        Set(ByVal i As Integer)
            inactiveSize = i
        End Set
    End Property
    ''' <summary>
    ''' Shift the dropped list away from the control's left and top edges; the leave tests shift the
    ''' list area by the same amounts.
    ''' </summary>
    Public Property DropMenuLeftOffset() As Integer
        Get
            DropMenuLeftOffset = leftOff
        End Get
        Set(ByVal i As Integer)
            leftOff = i
        End Set
    End Property

    Public Property DropMenuTopOffset() As Integer
        Get
            DropMenuTopOffset = topOff
        End Get
        Set(ByVal i As Integer)
            topOff = i
        End Set
    End Property
 
    Public Property Title() As String
        Get
            Title = tit
        End Get
        Set(ByVal t As String)
            tit = t
            titleLab.Text = tit
        End Set
    End Property
    ''' <summary>
    ''' The header height is taken from the control's Height at construction, and any later resize
    ''' replaces it. sel starts at 1, so the first option added is shown as chosen.
    ''' </summary>
    Public Sub New()
        On Error Resume Next
        headSize = Me.Height
        open = True
        activeSize = 25
        inactiveSize = 25
        num = 0
        backGround.Visible = True
        hdFont = New System.Drawing.Font("Times New Roman", 14.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        titFont = New System.Drawing.Font("Times New Roman", 14.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        unfocusedFont = New System.Drawing.Font("Times New Roman", 11.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        focusedFont = New System.Drawing.Font("Times New Roman", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        hdColor = System.Drawing.Color.White
        titColor = System.Drawing.Color.White
        actColor = System.Drawing.Color.Black
        inactColor = System.Drawing.Color.Gray
        sel = 1
        totalSize = headSize
    End Sub
    Public Sub add(ByVal name As String, Optional ByVal enabled As Boolean = True)
        On Error Resume Next
        ' At MAX_CHOICES options the method stops before changing any state.
        If num = MAX_CHOICES Then
            Dim ex As New ArgumentException("Maximum number of options (" & CStr(MAX_CHOICES) & ") reached")
            Throw ex
            Return
        End If
        Dim ele As New element
        ele.name = name
        ele.enabled = enabled
        num = num + 1
        ' Keyed by a count that never goes back, so a key freed by remove is not met again. Item(i)
        ' lookups elsewhere use the integer position, not this key.
        counter = counter + 1
        elements.Add(ele, CStr(counter))
        ' Each new label goes just below the previous one. Example: headSize 40 puts the first
        ' enabled option at Top+40 with height 25, totalSize becomes 65, and the next option
        ' starts at Top+65.
        labs(num) = New System.Windows.Forms.Label
        If enabled Then
            labs(num).SetBounds(Me.Left, Me.Top + totalSize, Me.Width, activeSize)
            totalSize = totalSize + activeSize
            labs(num).ForeColor = actColor
        Else
            labs(num).SetBounds(Me.Left, Me.Top + totalSize, Me.Width, inactiveSize)
            totalSize = totalSize + inactiveSize
            labs(num).ForeColor = inactColor
        End If
        labs(num).Text = name
        labs(num).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ' Takes whatever parent the control has at this moment, and stays hidden until drop shows
        ' it.
        labs(num).Parent = Me.Parent
        labs(num).BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        labs(num).Font = unfocusedFont
        labs(num).Visible = False
        ' The handlers read TabIndex to find this option's element in the collection, so it must
        ' equal the option's position.
        labs(num).TabIndex = num
        AddHandler labs(num).MouseLeave, AddressOf label_MouseLeave
        AddHandler labs(num).MouseEnter, AddressOf label_MouseEnter
        AddHandler labs(num).Click, AddressOf label_Click
    End Sub
    ''' <summary>
    ''' index is a 1-based position; the collection removes by position when it is given an integer.
    ''' </summary>
    Public Sub remove(ByVal index As Integer)
        On Error Resume Next
        elements.Remove(index)
        ' The option's label goes too, and the later labels move down one slot, so labs and the
        ' TabIndex of each label keep matching the element positions.
        labs(index).Dispose()
        For i As Integer = index To num - 1
            labs(i) = labs(i + 1)
            labs(i).TabIndex = i
        Next
        ' Example: with three options, removing 2 moves the old third label into slot 2 with
        ' TabIndex 2, clears slot 3 and leaves num at 2.
        labs(num) = Nothing
        num = num - 1
    End Sub
    Private Sub updateFonts()
        On Error Resume Next
        Dim i As Integer
        For i = 1 To elements.Count
            labs(i).Font = unfocusedFont
        Next
    End Sub
    ''' <summary>
    ''' Lays the options out from the header's bottom edge plus the offsets and recolors them from
    ''' each element's enabled flag. It also recomputes totalSize so that the leave tests match the
    ''' current heights.
    ''' </summary>
    Private Sub drop()
        On Error Resume Next
        open = True
        Dim i As Integer
        Dim currSize As Integer = headSize
        For i = 1 To elements.Count
            labs(i).Top = Me.Top + currSize + topOff
            labs(i).Left = Me.Left + leftOff
            ' The background color is derived from the control's BackColor through lighter.
            labs(i).BackColor = lighter(Me.BackColor, 2)
            labs(i).BorderStyle = System.Windows.Forms.BorderStyle.None
            If elements.Item(i).enabled Then
                currSize = currSize + activeSize
                labs(i).ForeColor = actColor
                labs(i).Height = activeSize
            Else
                currSize = currSize + inactiveSize
                labs(i).ForeColor = inactColor
                labs(i).Height = inactiveSize
            End If

        Next
        totalSize = currSize
        ' Every label is positioned before any of them is shown and brought in front of the
        ' parent's other controls.
        For i = 1 To elements.Count
            labs(i).Visible = True
            labs(i).BringToFront()
        Next
    End Sub
    ''' <summary>
    ''' Clearing open lets the next mouse enter drop the list again.
    ''' </summary>
    Private Sub close()
        On Error Resume Next
        open = False
        Dim i As Integer
        For i = 1 To elements.Count
            labs(i).Visible = False
        Next
    End Sub
    ''' <summary>
    ''' Draws nothing on the control's own surface. Each paint moves and restyles the header labels
    ''' and picture box on the parent so that they follow the control's bounds.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        On Error Resume Next
        Dim printele As String
        If elements.Count >= sel Then
            printele = CStr(elements.Item(sel).name)
        Else
            printele = "NOTHING"
        End If
        Dim g As System.Drawing.Graphics = e.Graphics
        Dim graphicsPen As New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim seltextBrush As System.Drawing.Brush = System.Drawing.Brushes.Black
        Dim textBrush As System.Drawing.Brush = System.Drawing.Brushes.White
        ' The two header labels are made with the control and placed on the parent at the first
        ' paint; later paints only move and restyle them.
        Dim primeraVez As Boolean = titleLab.Parent Is Nothing
        ' Example: headSize 50 with BorderWidth 2 gives the title Top+2 and height 23; the head
        ' label below starts at Top+25 with height 23, and both are 4 pixels narrower than the
        ' control.
        titleLab.SetBounds(Me.Left + BorderWidth, Me.Top + BorderWidth, Me.Width - 2 * BorderWidth, CInt(headSize / 2) - BorderWidth)
        titleLab.Text = tit
        titleLab.BackColor = Color.Black
        titleLab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        titleLab.Parent = Me.Parent
        titleLab.BackColor = Me.BackColor
        titleLab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        titleLab.ForeColor = titColor
        titleLab.Visible = True
        titleLab.TabIndex = 1
        titleLab.BringToFront()
        titleLab.Font = titFont
        titleLab.BorderStyle = BorderStyle.None
        ' OnPaint runs many times, and each AddHandler adds another subscription, so the handlers
        ' are attached only on the first paint.
        If primeraVez Then
            AddHandler titleLab.MouseLeave, AddressOf dropMenu_MouseLeave
            AddHandler titleLab.MouseEnter, AddressOf dropMenu_MouseEnter
            AddHandler titleLab.Click, AddressOf dropMenu_Click
            AddHandler titleLab.MouseMove, AddressOf titleLabel_MouseMove
        End If
        headLab.SetBounds(Me.Left + BorderWidth, Me.Top + CInt(headSize / 2), Me.Width - 2 * BorderWidth, headSize - CInt(headSize / 2) - BorderWidth)
        headLab.BackColor = Color.Black
        headLab.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        headLab.Parent = Me.Parent
        headLab.BackColor = Me.BackColor
        headLab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        headLab.ForeColor = hdColor
        headLab.Visible = True
        headLab.TabIndex = 1
        headLab.BringToFront()
        headLab.Font = hdFont
        headLab.BorderStyle = BorderStyle.None
        updateHead()
        HeadFont = hdFont
        If primeraVez Then
            AddHandler headLab.MouseLeave, AddressOf dropMenu_MouseLeave
            AddHandler headLab.MouseEnter, AddressOf dropMenu_MouseEnter
            AddHandler headLab.Click, AddressOf dropMenu_Click
            AddHandler headLab.MouseMove, AddressOf headLabel_MouseMove
            AddHandler backGround.MouseLeave, AddressOf dropMenu_MouseLeave
        End If
        ' The picture box covers the whole header; the two labels are brought in front of it
        ' afterward, so only its BorderWidth frame stays visible.
        backGround.SetBounds(Me.Left, Me.Top, Me.Width, headSize)
        backGround.Parent = Me.Parent
        backGround.BackColor = boxColor
        backGround.BringToFront()
        titleLab.BringToFront()
        headLab.BringToFront()
        graphicsPen.Dispose()
    End Sub
    Private Sub dropMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        On Error Resume Next
        If EnableDropMenu = False Then Return
        ' Drops whether or not the list is already open and regardless of DropOnClickOnly.
        drop()
    End Sub
    Private Sub dropMenu_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        On Error Resume Next
        If EnableDropMenu = False Then Return
        If needClick = False And open = False Then drop()
        ' The frame switches to the highlight color even when DropOnClickOnly stops the drop.
        backGround.BackColor = boxHighlightColor
    End Sub
    Private Sub label_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If EnableDropMenu = False Then Return
        ' sender is used late bound, which depends on Option Strict being off; TabIndex gives the
        ' option's position in elements.
        If elements.Item(sender.tabindex).enabled Or inactiveAvailable Then
            sender.font = focusedFont
        End If
    End Sub

    Private Sub dropMenu_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        On Error Resume Next
        If EnableDropMenu = False Then Return
        ' All coordinates are on the screen. The list closes only when the pointer is outside both
        ' the list area and the header's inner area. Example: upperPoint 100, headSize 50,
        ' totalSize 100, no offsets: y 120 is in the header and y 160 is in the list, so both keep
        ' it open, while y 210 closes it.
        If (System.Windows.Forms.Control.MousePosition.X < leftPoint + leftOff Or System.Windows.Forms.Control.MousePosition.X >= leftPoint + Me.Width + leftOff Or _
        System.Windows.Forms.Control.MousePosition.Y < upperPoint + topOff + headSize Or System.Windows.Forms.Control.MousePosition.Y >= upperPoint + topOff + totalSize) And _
        (System.Windows.Forms.Control.MousePosition.X < leftPoint + BorderWidth Or System.Windows.Forms.Control.MousePosition.X >= leftPoint + Me.Width Or System.Windows.Forms.Control.MousePosition.Y < upperPoint + BorderWidth Or System.Windows.Forms.Control.MousePosition.Y >= upperPoint + headSize - BorderWidth) Then
            close()
        End If
        backGround.BackColor = boxColor
    End Sub
    Private Function strWidth(ByVal str As String, ByVal f As System.Drawing.Font) As Integer
        On Error Resume Next
        Dim mGraphicsBmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(1000, 1000)
        Dim mGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(mGraphicsBmp)
        Dim tSze As System.Drawing.SizeF = mGraphics.MeasureString(str, f)
        strWidth = CInt(tSze.Width)
        mGraphics.Dispose()
    End Function
    Private Function strHeight(ByVal str As String, ByVal f As System.Drawing.Font) As Integer
        On Error Resume Next
        Dim mGraphicsBmp As System.Drawing.Bitmap = New System.Drawing.Bitmap(1000, 1000)
        Dim mGraphics As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(mGraphicsBmp)

        Dim tSze As System.Drawing.SizeF = mGraphics.MeasureString(str, f)
        strHeight = CInt(tSze.Height)
        mGraphics.Dispose()
    End Function
    Private Sub focusLabel(ByVal foc As Integer)
        On Error Resume Next
        focusedLabel = foc
    End Sub
    Private Sub titleLabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        ' Pointer screen position minus the position inside the label gives the title label's
        ' screen origin; subtracting BorderWidth moves that back to the control's corner. Example:
        ' pointer at (500,300), e at (10,5), BorderWidth 2 gives leftPoint 488 and upperPoint 293.
        upperPoint = System.Windows.Forms.Control.MousePosition.Y - e.Y - BorderWidth
        leftPoint = System.Windows.Forms.Control.MousePosition.X - e.X - BorderWidth
    End Sub
    Private Sub headLabel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        ' Starts from the head label's screen origin and adds the offset between the two header
        ' labels, which gives the title label's screen origin.
        upperPoint = System.Windows.Forms.Control.MousePosition.Y - e.Y + titleLab.Top - headLab.Top
        leftPoint = System.Windows.Forms.Control.MousePosition.X - e.X + titleLab.Left - headLab.Left
    End Sub
    Private Sub dropMenu_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        On Error Resume Next
        Dim i As Integer
        ' The header follows the control's height, and the options are laid out again directly
        ' under it without offsets; drop adds the offsets when the list opens.
        headSize = Me.Height
        totalSize = headSize
        For i = 1 To num
            If elements.Item(i).enabled Then
                labs(i).SetBounds(Me.Left, Me.Top + totalSize, Me.Width, activeSize)
                totalSize = totalSize + activeSize
            Else
                labs(i).SetBounds(Me.Left, Me.Top + totalSize, Me.Width, inactiveSize)
                totalSize = totalSize + inactiveSize
            End If
        Next
    End Sub
    Private Sub label_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If EnableDropMenu = False Then Return
        sender.font = unfocusedFont
        ' Same test as dropMenu_MouseLeave, except that here the header area is the full header
        ' rectangle without the border inset.
        If (System.Windows.Forms.Control.MousePosition.X < leftPoint + leftOff Or System.Windows.Forms.Control.MousePosition.X >= leftPoint + Me.Width + leftOff Or _
      System.Windows.Forms.Control.MousePosition.Y < upperPoint + topOff + headSize Or System.Windows.Forms.Control.MousePosition.Y >= upperPoint + topOff + totalSize) And _
      (System.Windows.Forms.Control.MousePosition.X < leftPoint Or System.Windows.Forms.Control.MousePosition.X >= leftPoint + Me.Width Or System.Windows.Forms.Control.MousePosition.Y < upperPoint Or System.Windows.Forms.Control.MousePosition.Y >= upperPoint + headSize) Then
            close()
        End If

    End Sub
    Private Sub label_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If EnableDropMenu = False Then Return
        ' Clicking the option that is already chosen does nothing; setting Selection refreshes the
        ' header through selectionChangeHandler.
        If (elements.Item(sender.tabindex).enabled Or inactiveAvailable) And Selection <> sender.tabindex Then
            Selection = sender.tabindex
            RaiseEvent SelectionChanged(Me)
        End If
    End Sub
    ''' <summary>
    ''' The control handles its own event, so every change to Selection, whether from code or from a
    ''' click, refreshes the header text.
    ''' </summary>
    Private Sub selectionChangeHandler() Handles MyClass.SelectionChanged
        On Error Resume Next
        headLab.Text = labs(Selection).Text
        headLab.BringToFront()
    End Sub
    Private Sub secSelectionChangeHandler() Handles MyClass.SecondarySelectionChanged
        On Error Resume Next
        headLab.Text = labs(SecondarySelection).Text
    End Sub
    ''' <summary>
    ''' These change only the label color. The element's enabled flag, which decides selectability
    ''' and height, keeps the value given to add, and drop recolors from that flag.
    ''' </summary>
    Public Sub enable(ByVal i As Integer)
        On Error Resume Next
        labs(i).ForeColor = actColor
    End Sub
    Public Sub disable(ByVal i As Integer)
        On Error Resume Next
        labs(i).ForeColor = inactColor
    End Sub
    ''' <summary>
    ''' Changes the label text and, for the chosen option, the header text; the name stored in the
    ''' element stays as it was.
    ''' </summary>
    Public Sub setName(ByVal i As Integer, ByVal name As String)
        On Error Resume Next
        labs(i).Text = name
        If Selection = i Then
            headLab.Text = name
        End If
    End Sub
    ''' <summary>
    ''' Called from OnPaint, so the header text follows the selection on every paint.
    ''' </summary>
    Public Sub updateHead()
        On Error Resume Next
        headLab.Text = labs(Selection).Text
    End Sub
End Class
