''' <summary>
''' Builds and runs an editing panel on a parent form for one record: an id shown in the parent's
''' caption, an "Activo" flag, a "Cierre de 24 Voltios" flag, four numeric settings and sixteen
''' output numbers. The constructor creates the controls and fills them with placeholder defaults,
''' and setDatos then loads real values into the go* fields and redraws them. The go* fields are
''' what the boxes show and also what LostFocus restores when an entry is rejected. Aceptar sends
''' the edited values through changeValueParam and closes the parent; Cancelar closes it without
''' raising anything.
''' </summary>
Public Class mdlParamsMicAvan
    ' Events 
    Event changeValueParam(ByVal idCierre As Integer, ByVal enableC As Boolean, ByVal aten As Boolean, ByVal entr As Integer, ByVal pri As Integer, ByVal cierreS As Integer, ByVal subMapC As Integer, ByVal salidaC() As Integer)


    ''' <summary>
    ''' Each index selects both the label and the text box of one setting and is also given to them
    ''' as TabIndex. IND_SALIDA13_LBL, whose value is 16, doubles as the count of outputs and the
    ''' upper limit in validation.
    ''' </summary>
    Private Const IND_ENTRADA_LBL = 0
    Private Const IND_PRIORIDAD_LBL = 1
    Private Const IND_CIERRE_SALIDA_LBL = 2
    Private Const IND_SUB_MAP_LBL = 3
    Private Const IND_SALIDA1_LBL = 4
    Private Const IND_SALIDA2_LBL = 5
    Private Const IND_SALIDA3_LBL = 6
    Private Const IND_SALIDA4_LBL = 7
    Private Const IND_SALIDA5_LBL = 8
    Private Const IND_SALIDA6_LBL = 9
    Private Const IND_SALIDA7_LBL = 10
    Private Const IND_SALIDA8_LBL = 11
    Private Const IND_SALIDA9_LBL = 12
    Private Const IND_SALIDA10_LBL = 13
    Private Const IND_SALIDA11_LBL = 14
    Private Const IND_SALIDA12_LBL = 15
    Private Const IND_SALIDA13_LBL = 16
    Private Const IND_SALIDA14_LBL = 17
    Private Const IND_SALIDA15_LBL = 18
    Private Const IND_SALIDA16_LBL = 19
    Private Const IND_LBL_MAX = 19

    ''' <summary>
    ''' Held as Object and used late-bound for text, width and Close, so the parent must expose
    ''' those members.
    ''' </summary>
    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private name As String
    Private goIdCierre As Integer
    Private goEnableCierre As Boolean
    Private goAtenuador As Boolean
    Private goEntrada As Integer
    Private goPrioridad As Integer
    Private goCierreSalida As Integer
    Private goSubMap As Integer
    ''' <summary>
    ''' An upper bound of IND_SALIDA13_LBL - 1 = 15 gives 16 elements, one per output box at indices
    ''' 4 to 19.
    ''' </summary>
    Private goSalida(IND_SALIDA13_LBL - 1) As Integer

    Private lblEtiquetas(IND_LBL_MAX) As Label
    Private txtParam(IND_LBL_MAX) As TextBox
    Private cmdAceptar As Button
    Private cmdCancelar As Button
    Private cbxEnable As CheckBox
    Private cbxAtenuador As CheckBox

    Public Sub New(ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object)
        On Error Resume Next
        x_Pos = _x_Pos
        y_Pos = _y_Pos
        par = _parent
        createControls()
    End Sub


    Public Sub setDatos(ByVal identificador As Integer, ByVal enable As Boolean, ByVal entrada As Integer, ByVal prio As Integer, ByVal atenuador As Boolean, ByVal cierreSalida As Integer, ByVal subMap As Integer, ByVal salida() As Integer)
        On Error Resume Next
        goIdCierre = identificador
        goEnableCierre = enable
        goEntrada = entrada
        goPrioridad = prio
        goAtenuador = atenuador
        goCierreSalida = cierreSalida
        goSubMap = subMap
        ' Copies exactly 16 outputs. A shorter or Nothing array makes Array.Copy fail before it
        ' copies anything, so the form is refreshed with the previous outputs.
        Array.Copy(salida, goSalida, IND_SALIDA13_LBL)

        updateComponentesForm()

    End Sub


    Private Sub updateComponentesForm()
        Dim i As Integer
        Dim arr() As String

        ' Only the caption text before the first colon is kept, so repeated calls replace the id
        ' instead of stacking it. For example, "Cierre: 3" with id 7 becomes "Cierre: 7".
        arr = Split(par.text, ":")

        par.text = arr(0) & ": " & CStr(goIdCierre)
        cbxEnable.Checked = goEnableCierre
        txtParam(IND_ENTRADA_LBL).Text = CStr(goEntrada)
        txtParam(IND_PRIORIDAD_LBL).Text = CStr(goPrioridad)
        cbxAtenuador.Checked = goAtenuador
        txtParam(IND_CIERRE_SALIDA_LBL).Text = CStr(goCierreSalida)
        txtParam(IND_SUB_MAP_LBL).Text = CStr(goSubMap)

        ' Box index i maps to goSalida(i - 4), so boxes 4 to 19 show outputs 0 to 15.
        For i = IND_SALIDA1_LBL To IND_LBL_MAX
            txtParam(i).Text = CStr(goSalida(i - IND_SALIDA1_LBL))
        Next

    End Sub

    Private Sub createControls()
        On Error Resume Next
        Dim posXA As Integer
        Dim posXB As Integer
        Dim posY As Integer
        Dim incremY As Integer
        Dim i As Integer

        ' Layout starts with the two check boxes at y 50 and 75 in the left column. The four
        ' settings follow at y 100 to 175.
        incremY = 25
        posY = 50
        posXA = 20
        posXB = posXA + 100

        cbxEnable = New Windows.Forms.CheckBox
        cbxEnable.Text = "Activo"
        cbxEnable.Parent = par
        cbxEnable.SetBounds(posXA, posY, 80, 20)
        AddHandler cbxEnable.Click, AddressOf cbxEnable_Click

        posY = posY + incremY
        cbxAtenuador = New Windows.Forms.CheckBox
        cbxAtenuador.Parent = par
        cbxAtenuador.SetBounds(posXA, posY, 120, 20)
        cbxAtenuador.Text = "Cierre de 24 Voltios"
        AddHandler cbxAtenuador.Click, AddressOf cbxAtenuador_Click


        posY = posY + incremY
        For i = IND_ENTRADA_LBL To IND_LBL_MAX
            ' At the first output the layout moves to a second column (x 220 and 300) and restarts
            ' at y 50. The sixteen outputs then run down to y 425, above the buttons at 470.
            If i = IND_SALIDA1_LBL Then
                posXA = posXA + 200
                posXB = posXB + 180
                posY = 50
            End If
            lblEtiquetas(i) = New Windows.Forms.Label
            ' TabIndex equals the array index, which is how txtparam_LostFocus finds which box and
            ' which stored value belong to the sender.
            lblEtiquetas(i).TabIndex = i
            ' The first four labels get meaningless "Salida" numbers here; they are overwritten
            ' with their real names after the loop.
            lblEtiquetas(i).Text = "Salida " & CStr(i - IND_SALIDA1_LBL + 1)
            lblEtiquetas(i).Parent = par
            lblEtiquetas(i).SetBounds(posXA, posY, 80, 20)
            lblEtiquetas(i).TextAlign = ContentAlignment.MiddleLeft
            txtParam(i) = New Windows.Forms.TextBox()
            txtParam(i).TabIndex = i
            txtParam(i).Parent = par
            txtParam(i).SetBounds(posXB, posY, 80, 20)
            txtParam(i).TextAlign = HorizontalAlignment.Center
            AddHandler txtParam(i).LostFocus, AddressOf txtparam_LostFocus
            posY = posY + incremY
        Next

        cmdAceptar = New Windows.Forms.Button
        cmdAceptar.Parent = par
        cmdAceptar.Text = "Aceptar"
        ' The 60-wide buttons are centred at a quarter and three quarters of the parent's width.
        ' For example, with a width of 600 they start at x 120 and x 420.
        cmdAceptar.SetBounds((par.width / 4) - 30, 470, 60, 20)

        AddHandler cmdAceptar.Click, AddressOf cmdAceptar_click

        cmdCancelar = New Windows.Forms.Button
        cmdCancelar.Parent = par
        cmdCancelar.Text = "Cancelar"
        cmdCancelar.SetBounds((3 * (par.width / 4)) - 30, 470, 60, 20)
        AddHandler cmdCancelar.Click, AddressOf cmdCancelar_click

        lblEtiquetas(IND_ENTRADA_LBL).Text = "Entrada"
        lblEtiquetas(IND_PRIORIDAD_LBL).Text = "Prioridad"
        lblEtiquetas(IND_CIERRE_SALIDA_LBL).Text = "Cierre Salida"
        lblEtiquetas(IND_SUB_MAP_LBL).Text = "SubMap"

        ' Must come last because updateComponentesForm writes into every control created above.
        inicializa()

    End Sub

    Private Sub cmdAceptar_click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim salidAux(IND_SALIDA13_LBL - 1) As Integer

        ' The loop runs 0 to 15 and reads boxes 4 to 19. Each box is converted with CInt, so it is
        ' expected to hold a number, which LostFocus restores when an entry is rejected.
        For i = 0 To IND_SALIDA12_LBL
            salidAux(i) = CInt(txtParam(i + IND_SALIDA1_LBL).Text.Trim)
        Next

        ' The argument order differs from setDatos: the 24-volt flag comes before entrada here.
        ' The check boxes are only read at this point.
        RaiseEvent changeValueParam(goIdCierre, cbxEnable.Checked, cbxAtenuador.Checked, CInt(txtParam(IND_ENTRADA_LBL).Text.Trim), CInt(txtParam(IND_PRIORIDAD_LBL).Text.Trim), CInt(txtParam(IND_CIERRE_SALIDA_LBL).Text.Trim), CInt(txtParam(IND_SUB_MAP_LBL).Text.Trim), salidAux)

        ' RaiseEvent runs its handlers synchronously, so listeners receive the values before the
        ' parent closes.
        par.Close()


    End Sub

    Private Sub cmdCancelar_click(ByVal Sender As Object, ByVal e As System.EventArgs)
        par.Close()
    End Sub

    Private Sub cbxEnable_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cbxAtenuador_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtparam_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A number too large for an Integer fails in CInt; execution resumes inside the branch,
        ' which reverts the box like any other bad entry.
        On Error Resume Next
        Dim index As Object

        index = sender.tabindex()

        ' True for any index from 4 to 19, that is, any output box.
        If index = IND_SALIDA1_LBL OrElse index = IND_SALIDA2_LBL OrElse index = IND_SALIDA3_LBL OrElse index = IND_SALIDA4_LBL OrElse index = IND_SALIDA5_LBL OrElse index = IND_SALIDA6_LBL OrElse index = IND_SALIDA7_LBL OrElse index = IND_SALIDA8_LBL OrElse index = IND_SALIDA9_LBL OrElse index = IND_SALIDA10_LBL OrElse index = IND_SALIDA11_LBL OrElse index = IND_SALIDA12_LBL OrElse index = IND_SALIDA13_LBL OrElse index = IND_SALIDA14_LBL OrElse index = IND_SALIDA15_LBL OrElse index = IND_SALIDA16_LBL Then
            If Not IsNumeric(txtParam(sender.tabIndex).Text.Trim()) Then
                txtParam(sender.tabIndex).Text = goSalida(sender.tabIndex - IND_SALIDA1_LBL)
            ElseIf (CInt(txtParam(sender.tabIndex).Text.Trim()) < 1 Or CInt(txtParam(sender.tabIndex).Text.Trim()) > IND_SALIDA13_LBL) And (CInt(txtParam(sender.tabIndex).Text.Trim()) <> 255) Then
                txtParam(sender.tabIndex).Text = goSalida(sender.tabIndex - IND_SALIDA1_LBL)
            End If
        ElseIf index = IND_ENTRADA_LBL Then 'entrada
            If Not IsNumeric(txtParam(sender.tabIndex).Text.Trim()) Then
                txtParam(sender.tabIndex).Text = goEntrada
            ElseIf CInt(txtParam(sender.tabIndex).Text.Trim()) < 0 Or CInt(txtParam(sender.TabIndex).Text.Trim()) > IND_SALIDA13_LBL Then
                txtParam(sender.TabIndex).Text = goEntrada
            End If
        ElseIf index = IND_PRIORIDAD_LBL Then 'prioridad
            If Not IsNumeric(txtParam(sender.tabIndex).Text.Trim()) Then
                txtParam(sender.tabIndex).Text = goPrioridad
            ElseIf CInt(txtParam(sender.tabIndex).Text.Trim()) < 0 Or CInt(txtParam(sender.TabIndex).Text.Trim()) > 256 Then
                txtParam(sender.TabIndex).Text = goPrioridad
            End If
        ElseIf index = IND_CIERRE_SALIDA_LBL Then 'Cierre Salida
            If Not IsNumeric(txtParam(sender.tabIndex).Text.Trim()) Then
                txtParam(sender.tabIndex).Text = goCierreSalida
            ElseIf CInt(txtParam(sender.tabIndex).Text.Trim()) < 1 Or CInt(txtParam(sender.TabIndex).Text.Trim()) > IND_SALIDA13_LBL Then
                txtParam(sender.TabIndex).Text = goCierreSalida
            End If
        ElseIf index = IND_SUB_MAP_LBL Then 'subMap
            If Not IsNumeric(txtParam(sender.tabIndex).Text.Trim()) Then
                txtParam(sender.tabIndex).Text = goSubMap
            ElseIf CInt(txtParam(sender.tabIndex).Text.Trim()) < 0 Or CInt(txtParam(sender.TabIndex).Text.Trim()) > 256 Then
                txtParam(sender.TabIndex).Text = goSubMap
            End If
        End If

    End Sub

    Private Sub inicializa()
        Dim i As Integer

        ' Placeholder state shown until setDatos is called: id 0, both flags off, and 255 in every
        ' numeric setting.
        goIdCierre = 0
        goEnableCierre = False
        goEntrada = 255
        goPrioridad = 255
        goAtenuador = False
        goCierreSalida = 255
        goSubMap = 255
        ' The constants serve here only as the numbers 0 and 15, covering all 16 outputs.
        For i = IND_ENTRADA_LBL To IND_SALIDA12_LBL
            goSalida(i) = 255
        Next

        updateComponentesForm()

    End Sub


End Class
