''' <summary>
''' Builds a panel of numeric spinners on a parent control and serves their values: an 8 by 8
''' receive sub-map grid and an 8 by 4 transmit sub-map grid, both holding 0 to 8, plus 8 receive
''' and 4 transmit bundle values holding 0 to 65535. The constructor stores the origin and parent,
''' then createControls lays every control out relative to that origin. It also numbers the
''' spinners' TabIndex consecutively and remembers where each group starts. The change handlers turn
''' a sender's TabIndex back into bundle and canal numbers using those start values, then raise
''' SubMapChanged or BundleChanged. The get and set methods read and write the spinners directly by
''' 1-based position.
''' </summary>
Public Class bdlControl
    ''' <summary>
    ''' Every control's bounds are offset from x_Pos and y_Pos, and par must be a Control, since
    ''' createControls casts it with DirectCast for each Parent assignment.
    ''' </summary>
    Private par As Object, x_Pos As Integer, y_Pos As Integer, index As Integer, name As String, box As PictureBox
    ''' <summary>
    ''' Arrays are sized so 1-based indices fit; element 0 of each stays unused, as every loop
    ''' starts at 1.
    ''' </summary>
    Private lblSubMapBdlTx(4) As Label, lblSubMapBdlRx(8) As Label, lblSubMapCnl(8) As Label
    ''' <summary>
    ''' The first dimension is the bundle (8 receive, 4 transmit) and the second is the canal, 1 to
    ''' 8.
    ''' </summary>
    Private nupSubMapRx(8, 8) As NumericUpDown, nupSubMapTx(4, 8) As NumericUpDown, lblBundleTx(4) As Label, lblBundleRx(8) As Label
    Private nupBundleRx(8) As NumericUpDown, nupBundleTx(4) As NumericUpDown, titleLabel As Label
    ''' <summary>
    ''' These hold the TabIndex of the first spinner in each group, set during createControls; the
    ''' handlers subtract them to recover array positions, so they must stay in step with the
    ''' TabIndex values assigned there.
    ''' </summary>
    Private indexSubMapRx As Integer, indexSubMapTx As Integer, indexBundleRx As Integer, indexBundleTx As Integer

    ''' <summary>
    ''' The origin is stored before createControls runs, because every bound there is computed from
    ''' x_Pos and y_Pos.
    ''' </summary>
    Public Sub New(ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object)
        'Set Position
        On Error Resume Next

        x_Pos = _x_Pos
        y_Pos = _y_Pos
        par = _parent
        createControls()
    End Sub
    ''' <summary>
    ''' Only the spinners are toggled, and the labels stay enabled; any spinner left unassigned by a
    ''' failed construction is skipped silently by On Error Resume Next.
    ''' </summary>
    Public Sub EnableBdlControl(ByVal Enable As Boolean)
        On Error Resume Next
        Dim i As Integer, u As Integer
        'SubMap
        For i = 1 To 8
            For u = 1 To 8
                nupSubMapRx(i, u).Enabled = Enable
            Next
            nupBundleRx(i).Enabled = Enable
        Next
        For i = 1 To 4
            For u = 1 To 8
                nupSubMapTx(i, u).Enabled = Enable
            Next
            nupBundleTx(i).Enabled = Enable
        Next

    End Sub
    Private Sub createControls()
        On Error Resume Next
        ' The local index hides the field of the same name and serves as the running TabIndex
        ' counter across all four groups.
        Dim iCnl As Integer, iBundle As Integer, index As Integer = 0, tabContUp As Integer = 0, tabContLeft As Integer = 0

        index = 1
        titleLabel = New Label
        titleLabel.SetBounds(x_Pos + 5, y_Pos + 5, 130, 40)
        titleLabel.Text = "Control Bundles"
        titleLabel.Parent = DirectCast(par, Control)
        'Canal Labels
        For iCnl = 1 To 8
            lblSubMapCnl(iCnl) = New Label
            lblSubMapCnl(iCnl).Parent() = DirectCast(par, Control)
            lblSubMapCnl(iCnl).Text = "Canal " & iCnl
            lblSubMapCnl(iCnl).ForeColor = Color.Black   'Maybe a discrete Color, e.g White ;-)
            ' Canal rows start 63 px below the origin and step 20 px, matching the spinner rows
            ' that start at 61, so each label sits level with its row.
            lblSubMapCnl(iCnl).SetBounds(x_Pos + 6, y_Pos + 63 + tabContUp, 50, 13)
            tabContUp += 20
        Next iCnl
        tabContUp = 0                   'Resetting for next loop...
        tabContLeft = 0

        'Now the nupSubMapRx NumericUpDown Controls are set.
        indexSubMapRx = index
        ' Each outer pass fills one column of eight spinners from top to bottom, then moves 60 px
        ' right; TabIndex runs from 1 to 64 here, so bundle b, canal c gets 8*(b-1)+c.
        For iBundle = 1 To 8
            For iCnl = 1 To 8
                nupSubMapRx(iBundle, iCnl) = New NumericUpDown
                nupSubMapRx(iBundle, iCnl).SetBounds(x_Pos + 56 + tabContLeft, y_Pos + 61 + tabContUp, 60, 20)
                nupSubMapRx(iBundle, iCnl).Maximum = 8
                nupSubMapRx(iBundle, iCnl).Minimum = 0
                nupSubMapRx(iBundle, iCnl).TextAlign = HorizontalAlignment.Center
                nupSubMapRx(iBundle, iCnl).DecimalPlaces = 0
                nupSubMapRx(iBundle, iCnl).Increment = 1
                nupSubMapRx(iBundle, iCnl).Parent = DirectCast(par, Control)                 'Calling container.
                nupSubMapRx(iBundle, iCnl).TabIndex = index
                index += 1
                'handles (defines) event of change.
                AddHandler nupSubMapRx(iBundle, iCnl).ValueChanged, AddressOf nupSubMapRxChange
                tabContUp += 20
            Next iCnl
            tabContUp = 0
            'Add section label.
            lblSubMapBdlRx(iBundle) = New Label
            lblSubMapBdlRx(iBundle).Parent = DirectCast(par, Control)
            lblSubMapBdlRx(iBundle).Text = "SMapRx " & iBundle
            lblSubMapBdlRx(iBundle).ForeColor = Color.Green
            lblSubMapBdlRx(iBundle).SetBounds(x_Pos + 56 + tabContLeft, y_Pos + 45 + tabContUp, 60, 13)
            tabContLeft += 60
        Next iBundle
        ' tabContLeft is not reset here, so the transmit columns continue to the right of the
        ' eighth receive column, putting transmit bundle 1 at x_Pos+536.
        tabContUp = 0
        'Now the nupSubMapTx nupDoubleControlers are set up.
        indexSubMapTx = index

        ' indexSubMapTx is 65 at this point, so transmit bundle b, canal c gets TabIndex
        ' 64+8*(b-1)+c, up to 96.
        For iBundle = 1 To 4

            For iCnl = 1 To 8
                nupSubMapTx(iBundle, iCnl) = New NumericUpDown
                nupSubMapTx(iBundle, iCnl).SetBounds(x_Pos + 56 + tabContLeft, y_Pos + 61 + tabContUp, 60, 20)
                nupSubMapTx(iBundle, iCnl).Maximum = 8
                nupSubMapTx(iBundle, iCnl).Minimum = 0
                nupSubMapTx(iBundle, iCnl).TextAlign = HorizontalAlignment.Center
                nupSubMapTx(iBundle, iCnl).DecimalPlaces = 0
                nupSubMapTx(iBundle, iCnl).Increment = 1
                nupSubMapTx(iBundle, iCnl).Parent = DirectCast(par, Control)
                nupSubMapTx(iBundle, iCnl).TabIndex = index
                index += 1
                'handles (defines the event of change starts here).
                AddHandler nupSubMapTx(iBundle, iCnl).ValueChanged, AddressOf nupSubMapTxChange
                tabContUp += 20
            Next iCnl
            tabContUp = 0
            'Add section label.
            lblSubMapBdlTx(iBundle) = New Label
            lblSubMapBdlTx(iBundle).Parent = DirectCast(par, Control)
            lblSubMapBdlTx(iBundle).ForeColor = Color.Blue
            lblSubMapBdlTx(iBundle).Text = "SMapTx " & iBundle
            lblSubMapBdlTx(iBundle).SetBounds(x_Pos + 56 + tabContLeft, y_Pos + 45 + tabContUp, 60, 13)
            tabContLeft += 60
        Next iBundle
        tabContUp = 0
        tabContLeft = 0
        'Last NumericUpDown Controls (Rx) are set up...
        indexBundleRx = index
        ' indexBundleRx is 97 here; bundle rows sit below the sub-map grids, starting 232 px down
        ' and 26 px apart, with each label to the left of its spinner.
        For iBundle = 1 To 8
            lblBundleRx(iBundle) = New Label
            lblBundleRx(iBundle).Parent = DirectCast(par, Control)
            lblBundleRx(iBundle).ForeColor = Color.Green
            lblBundleRx(iBundle).Text = "BdlRx " & iBundle
            lblBundleRx(iBundle).SetBounds(x_Pos + 6, y_Pos + 234 + tabContUp, 50, 13)

            nupBundleRx(iBundle) = New NumericUpDown
            nupBundleRx(iBundle).SetBounds(x_Pos + 56, y_Pos + 232 + tabContUp, 60, 20)
            nupBundleRx(iBundle).Maximum = 65535  'Maximum value for the controler
            nupBundleRx(iBundle).Minimum = 0  'Minimum value for the controler
            nupBundleRx(iBundle).TextAlign = HorizontalAlignment.Center
            nupBundleRx(iBundle).DecimalPlaces = 0
            nupBundleRx(iBundle).Increment = 1
            nupBundleRx(iBundle).Parent = DirectCast(par, Control)
            nupBundleRx(iBundle).TabIndex = index
            index += 1
            'handles (defines the event of change starts here).
            AddHandler nupBundleRx(iBundle).ValueChanged, AddressOf nupBundleRxChange
            tabContUp += 26
        Next iBundle
        tabContUp = 0
        tabContLeft = 0
        'Last NumericUpDown Controls (Tx) are set up...
        indexBundleTx = index
        ' indexBundleTx is 105 here; transmit spinners sit in the column beside the receive ones
        ' at x_Pos+116, with their labels to their right at x_Pos+184.
        For iBundle = 1 To 4
            lblBundleTx(iBundle) = New Label
            lblBundleTx(iBundle).Parent = DirectCast(par, Control)
            lblBundleTx(iBundle).ForeColor = Color.Blue
            lblBundleTx(iBundle).Text = "BdlTx " & iBundle
            lblBundleTx(iBundle).SetBounds(x_Pos + 184, y_Pos + 234 + tabContUp, 50, 13)

            nupBundleTx(iBundle) = New NumericUpDown
            nupBundleTx(iBundle).SetBounds(x_Pos + 116, y_Pos + 232 + tabContUp, 60, 20)
            nupBundleTx(iBundle).Maximum = 65535  'Maximum value for the controler
            nupBundleTx(iBundle).Minimum = 0 'Minimum value for the controler
            nupBundleTx(iBundle).TextAlign = HorizontalAlignment.Center
            nupBundleTx(iBundle).DecimalPlaces = 0
            nupBundleTx(iBundle).Increment = 1
            nupBundleTx(iBundle).Parent = DirectCast(par, Control)
            nupBundleTx(iBundle).TabIndex = index
            index += 1
            'handles (defines the event of change starts here).
            AddHandler nupBundleTx(iBundle).ValueChanged, AddressOf nupBundleTxChange
            tabContUp += 26
        Next iBundle
    End Sub

    ''' <summary>
    ''' Worked example: receive bundle 2, canal 3 has TabIndex 11, so tmp is 11, iBundle is (10\8)+1
    ''' = 2 and iCnl is (10 Mod 8)+1 = 3. sender.tabindex is read through late binding.
    ''' </summary>
    Private Sub nupSubMapRxChange(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next

        'Gets the tabIndex, gets index by tabInde - indexSubMapRx
        'then substracts 1 since index is 1 based and the numeric control value
        'Finally adds 1 since group no. is 1 based.
        Dim tmp As Integer = CInt(sender.tabindex - indexSubMapRx + 1)

        'Second substraction of 1 similarly and integer division into 8 to calculate
        'from which bundle number is originated the tabIndex.
        Dim iBundle As Integer = (CInt(tmp - 1) \ 8) + 1
        Dim iCnl As Integer = (CInt(tmp - 1) Mod (8)) + 1

        ' The value is read from the array entry found by the computed position, not from sender
        ' itself; both refer to the same spinner as long as TabIndex keeps the value assigned in
        ' createControls.
        Dim Val As Integer = CInt(nupSubMapRx(iBundle, iCnl).Value)
        'IndexBundle deferred after setting the values
        RaiseEvent SubMapChanged(True, iBundle, iCnl, Val)
    End Sub
    'Same procedure than above for SubMapTx events treatment.
    Private Sub nupSubMapTxChange(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next

        ' Example: TabIndex 75 against indexSubMapTx 65 gives tmp 11, which maps to transmit
        ' bundle 2, canal 3.
        Dim tmp As Integer = CInt(sender.tabindex - indexSubMapTx + 1)
        Dim iBundle As Integer = (CInt(tmp - 1) \ 8) + 1
        Dim iCnl As Integer = (CInt(tmp - 1) Mod (8)) + 1

        Dim Val As Integer = CInt(nupSubMapTx(iBundle, iCnl).Value)

        ' Rx is False to mark the transmit grid; the same SubMapChanged event carries both
        ' directions.
        RaiseEvent SubMapChanged(False, iBundle, iCnl, Val)
    End Sub
    'Same procedure than above for all Bundle events treatment
    Private Sub nupBundleRxChange(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        Dim tmp As Integer, iBundle As Integer
        ' There is one spinner per bundle, so the offset alone is the bundle number: TabIndex 99
        ' minus 97 plus 1 gives receive bundle 3.
        tmp = CInt(sender.tabindex - indexBundleRx + 1)
        iBundle = tmp

        Dim Val As Integer = CInt(nupBundleRx(iBundle).Value)
        'IndexBundle deferred after setting the values
        RaiseEvent BundleChanged(True, iBundle, Val)
    End Sub
    Private Sub nupBundleTxChange(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        Dim tmp As Integer, iBundle As Integer
        ' TabIndex 105 maps to transmit bundle 1, and 108 maps to bundle 4.
        tmp = CInt(sender.tabindex - indexBundleTx + 1)
        iBundle = tmp
        'Val of change.
        Dim Val As Integer = CInt(nupBundleTx(iBundle).Value)
        'Deferred procedure after setting the values.
        RaiseEvent BundleChanged(False, iBundle, Val)
    End Sub

    ''' <summary>
    ''' An out-of-range Bundle or Canal is swallowed by On Error Resume Next, and the function then
    ''' returns the Integer default 0.
    ''' </summary>
    Public Function getSubMapRx(ByVal Bundle As Integer, ByVal Canal As Integer) As Integer
        On Error Resume Next
        Return CInt(nupSubMapRx(Bundle, Canal).Value)
    End Function
    Public Function getSubMapTx(ByVal Bundle As Integer, ByVal Canal As Integer) As Integer
        On Error Resume Next
        Return CInt(nupSubMapTx(Bundle, Canal).Value)
    End Function
    ''' <summary>
    ''' A bad index also returns 0 here; valid bundles are 1 to 8 here and 1 to 4 for getBundleTx.
    ''' </summary>
    Public Function getBundleRx(ByVal Bundle As Integer) As Integer
        On Error Resume Next
        Return CInt(nupBundleRx(Bundle).Value)
    End Function
    Public Function getBundleTx(ByVal Bundle As Integer) As Integer
        On Error Resume Next
        Return CInt(nupBundleTx(Bundle).Value)
    End Function
    ''' <summary>
    ''' A Value outside 0 to 8 makes NumericUpDown throw, which is swallowed, so the old value
    ''' stays. A real change raises ValueChanged, so SubMapChanged fires for programmatic sets too.
    ''' </summary>
    Public Sub setSubMapRx(ByVal Bundle As Integer, ByVal Canal As Integer, ByVal Value As Integer)
        On Error Resume Next
        nupSubMapRx(Bundle, Canal).Value = Value
    End Sub
    Public Sub setSubMapTx(ByVal Bundle As Integer, ByVal Canal As Integer, ByVal Value As Integer)
        On Error Resume Next
        nupSubMapTx(Bundle, Canal).Value = Value
    End Sub
    ''' <summary>
    ''' The range here is 0 to 65535, and a change also raises BundleChanged through
    ''' nupBundleRxChange.
    ''' </summary>
    Public Sub setBundleRx(ByVal Bundle As Integer, ByVal Value As Integer)
        On Error Resume Next
        nupBundleRx(Bundle).Value = Value
    End Sub
    Public Sub setBundleTx(ByVal Bundle As Integer, ByVal Value As Integer)
        On Error Resume Next
        nupBundleTx(Bundle).Value = Value
    End Sub

    ''' <summary>
    ''' Rx is True for the receive grid or receive bundle spinners and False for transmit ones;
    ''' Bundle and Canal are 1-based.
    ''' </summary>
    Public Event SubMapChanged(ByVal Rx As Boolean, ByVal Bundle As Integer, ByVal Canal As Integer, ByVal Value As Integer)
    Public Event BundleChanged(ByVal Rx As Boolean, ByVal Bundle As Integer, ByVal Value As Integer)
End Class
