''' <summary>
''' Four numbered preset buttons, each with a small save button on its corner, that work on the 16
''' lines returned by mat2.getLine. Pointing at a preset button previews its setting as each line's
''' secondary selection, leaving the button restores the selection, and clicking applies values from
''' matrixConfigs. A small save button copies every line's current selection into row j of configs
''' and raises configChanged. Each button's TabIndex holds its preset number, and the handlers read
''' it back from sender. Every method runs under On Error Resume Next, so a failing statement is
''' skipped without notice.
''' </summary>
Public Class matrixConfig2
    Private index As Integer
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private par As Object
    Private name As String
    ''' <summary>
    ''' Row is the preset (1 to 4), column is the line (1 to 16); index 0 is never used. Entries are
    ''' stored zero-based, as the selection minus one.
    ''' </summary>
    Private configs(4, 16) As Integer
#Region "GUI"
    Private titleLabel As Label
    Private box As PictureBox
#End Region
#Region "controllo"
    Private buttons(4) As Button
    Private smallButtons(4) As Button
#End Region
#Region "creazione"
    Public Sub New(ByVal _index As Integer, ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object, Optional ByVal _name As String = "Matrix Config")
        On Error Resume Next
        index = _index
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        par = _parent
        name = _name
        Dim i, j As Integer
        ' The loops start at 1, matching the 1-based preset and line numbers used everywhere else.
        For i = 1 To 4
            For j = 1 To 16
                configs(i, j) = 0
            Next j
        Next i
        createButtons()
        createLabel()
    End Sub
    ''' <summary>
    ''' Enabling and disabling cover both the apply buttons and the save buttons of all four
    ''' presets.
    ''' </summary>
    Public Sub EnableButtonPresets()
        Dim i As Integer
        For i = 1 To 4
            buttons(i).Enabled = True
            smallButtons(i).Enabled = True
        Next i
    End Sub
    Public Sub DisableButtonPresets()
        Dim i As Integer
        For i = 1 To 4
            buttons(i).Enabled = False
            smallButtons(i).Enabled = False
        Next i

    End Sub
    Private Sub createButtons()
        On Error Resume Next
        Dim mainFont As New Font("Times New Roman", 12, FontStyle.Bold, GraphicsUnit.Point)
        Dim smallFont As New Font("Times New Roman", 9, FontStyle.Bold, GraphicsUnit.Point)
        Dim j As Integer
        For j = 1 To 4
            buttons(j) = New Button
            buttons(j).Parent = par
            buttons(j).Text = CStr(j)
            buttons(j).TextAlign = ContentAlignment.MiddleCenter
            buttons(j).Font = mainFont
            ' TabIndex is the only link from a button back to its preset row, and all three
            ' handlers depend on it.
            buttons(j).TabIndex = j
            AddHandler buttons(j).Click, AddressOf buttClick
            AddHandler buttons(j).MouseMove, AddressOf mouseMove
            AddHandler buttons(j).MouseLeave, AddressOf mouseLeave
            smallButtons(j) = New Button
            smallButtons(j).Parent = par
            smallButtons(j).TextAlign = ContentAlignment.MiddleCenter
            smallButtons(j).Font = smallFont
            smallButtons(j).Text = ""
            smallButtons(j).TabIndex = j
            AddHandler smallButtons(j).Click, AddressOf saveClick
        Next j
        ' The main buttons are 40 by 30 and placed 65 pixels apart.
        buttons(1).SetBounds(x_Pos + 5, y_Pos + 25, 40, 30)
        buttons(2).SetBounds(x_Pos + 70, y_Pos + 25, 40, 30)
        buttons(3).SetBounds(x_Pos + 135, y_Pos + 25, 40, 30)
        buttons(4).SetBounds(x_Pos + 200, y_Pos + 25, 40, 30)
        For j = 1 To 4
            ' Each save button is a 15-pixel square set into the bottom-right corner of its main
            ' button; BringToFront keeps it drawn above that button.
            smallButtons(j).SetBounds(buttons(j).Left + buttons(j).Width - 15, buttons(j).Top + buttons(j).Height - 15, 15, 15)
            smallButtons(j).BringToFront()
        Next j
    End Sub
    Private Sub createLabel()
        On Error Resume Next
        titleLabel = New Label
        titleLabel.SetBounds(x_Pos, y_Pos, 245, 20)
        titleLabel.Parent = par
        titleLabel.TextAlign = ContentAlignment.MiddleCenter
        titleLabel.Text = name
        titleLabel.Font = New Font("Comic Sans MS", 11, FontStyle.Bold, GraphicsUnit.Point)
    End Sub
#End Region
    Private Sub buttClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim j As Integer
        For j = 1 To 16
            ' Line selections are one-based and stored values are zero-based, hence the +1 here
            ' and the -1 in saveClick.
            mat2.getLine(j).Selection = CInt(matrixConfigs(CInt(sender.tabindex), j)) + 1

        Next j
    End Sub
    Private Sub saveClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim j As Integer
        For j = 1 To 16
            configs(CInt(sender.tabindex), j) = mat2.getLine(j).Selection - 1
        Next j
        RaiseEvent configChanged(index, CInt(sender.tabindex))
    End Sub
    Private Sub mouseMove(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim j As Integer
        For j = 1 To 16
            ' The preview uses SecondarySelection and a YellowGreen head so the actual Selection
            ' stays untouched until a click.
            mat2.getLine(j).SecondarySelection = CInt(matrixConfigs(CInt(sender.tabindex), j)) + 1
            mat2.getLine(j).HeadColor = Color.YellowGreen
        Next j
    End Sub
    Private Sub mouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim j As Integer
        For j = 1 To 16
            ' The preview is undone by copying each line's real selection back and restoring the
            ' LightGreen head.
            mat2.getLine(j).SecondarySelection = mat2.getLine(j).Selection
            mat2.getLine(j).HeadColor = Color.LightGreen
        Next j
    End Sub
#Region "metodi per gestire i gain"
    Public Function getConfig(ByVal config As Integer, ByVal output As Integer) As Integer

        On Error Resume Next
        ' An out-of-range index is skipped by On Error Resume Next, so the function returns the
        ' Integer default 0.
        Return configs(config, output)
    End Function

    Public Sub setConfig(ByVal config As Integer, ByVal output As Integer, ByVal val As Integer)
        On Error Resume Next
        ' An out-of-range index is ignored without any error.
        configs(config, output) = val
    End Sub

#End Region
#Region "Event Handlers"
    ''' <summary>
    ''' index identifies this panel and config is the preset number (1 to 4) that was just saved.
    ''' </summary>
    Public Event configChanged(ByVal index As Integer, ByVal config As Integer)
#End Region
End Class
