''' <summary>
''' Builds a grid of 16 closure rows and a group of module option checkboxes on a parent container.
''' It keeps closure state in Cir, option flags in cnfMdlExp and advanced microphone parameters in
''' goParamMicAvan. A user click first toggles the stored value, then redraws through UpdateGUI or
''' updateGUI_CONFIG, and then raises a request event for the owner to handle. Device data comes in
''' through updateCierre, RefrescaCierresAddres_Entrada, updateVarConfigMdlExp and
''' updateParamMicAvan, and flags stored by updateVarConfigMdlExp reach the checkboxes only when
''' updateConfigMdlExp is called afterwards. Each row control carries its closure number as
''' TabIndex, which is how the shared click handlers find their closure, and BloqueaGUICierres
''' switches the rows between editable and locked by the A1 option.
''' </summary>
Public Class mdlExpansionControl
    ''' <summary>
    ''' Rows are numbered 1 to NUM_CIERRES. Arrays declared with this bound have slots 0 to 16, and
    ''' slot 0 never gets controls.
    ''' </summary>
    Const NUM_CIERRES As Integer = 16
    ''' <summary>
    ''' These texts are what UpdateGUI and the Refresca methods write into the row labels.
    ''' </summary>
    Const NIVEL_ALTO As String = "N. Alto"
    Const NIVEL_BAJO As String = "N. Bajo"
    Const CIERRE_ENTRADA As String = "Entrada"
    Const CIERRE_SALIDA As String = "Salida"
    Const CIERRE_ACTIVO As String = "Activo"
    Const CIERRE_DESACTIVO As String = "Desactivo"

    ''' <summary>
    ''' These encode the tCierre fields: Direccion True means output, Trigger True means high level
    ''' and Estado True means active, matching the texts UpdateGUI picks.
    ''' </summary>
    Const V_ADDR_SALIDA As Boolean = True
    Const V_ADDR_ENTRADA As Boolean = False

    Const V_NIVEL_ALTO As Boolean = True
    Const V_NIVEL_BAJO As Boolean = False

    Const V_ESTADO_ACTIVO As Boolean = True
    Const V_ESTADO_DESACTIVO As Boolean = False

    ''' <summary>
    ''' These are indexes into cnfMdlExp, one per option checkbox. Each checkbox handler and
    ''' updateConfigMdlExp pair a box with its index here.
    ''' </summary>
    Public Const IND_COM485 As Integer = 0
    Public Const IND_MNT_SISTEMA As Integer = 1
    Public Const IND_ATENUADORES As Integer = 2

    Public Const IND_CONF_A1 As Integer = 3
    Public Const IND_CONF_ATEN As Integer = 4
    Public Const IND_CONF_MIC_AVAN As Integer = 5

    ''' <summary>
    ''' This is the highest index, not a count: cnfMdlExp(NUM_MDL_EXP_CONFIG) has six slots, 0 to 5,
    ''' matching IND_COM485 through IND_CONF_MIC_AVAN.
    ''' </summary>
    Public Const NUM_MDL_EXP_CONFIG As Integer = 5
    Public Const NUM_MDL_EXP_CONFIG_MIN As Integer = 0


    ''' <summary>
    ''' Every row control and the group box are parented to this late-bound object, and
    ''' createControls reads its width to center the group box, so it must expose a width.
    ''' </summary>
    Private par As Object
    Private x_Pos As Integer
    Private y_Pos As Integer
    Private name As String
    'Variables para almacenar los datos de los cierres
    Public Structure tCierre
        ''' <summary>
        ''' True means output and False means input, so UpdateGUI shows "Salida" or "Entrada".
        ''' </summary>
        Dim Direccion As Boolean
        Dim Trigger As Boolean
        Dim Estado As Boolean
    End Structure

    'Variable para almacenar los datos de configuración del los cierres(con los micrófonos)
    Private Structure tParamMicAvan
        ''' <summary>
        ''' Holds the advanced microphone settings of one closure. inicializaParamMicAvan puts 255
        ''' in every number and gives salida 16 entries before updateParamMicAvan overwrites them.
        ''' </summary>
        Dim enable As Boolean
        Dim entrada As Integer
        Dim prioridad As Integer
        Dim atenuador As Boolean
        Dim cierreSalida As Integer
        Dim subMap As Integer
        Dim salida() As Integer
    End Structure

    'Variables para almacenar los cierres
    Private Cir(NUM_CIERRES) As tCierre
    ''' <summary>
    ''' Option flags, indexed by the IND_ constants and changed by the checkbox click handlers and
    ''' by updateVarConfigMdlExp.
    ''' </summary>
    Private cnfMdlExp(NUM_MDL_EXP_CONFIG) As Boolean

    ''' <summary>
    ''' Row control arrays are indexed by closure number, and each control's TabIndex equals that
    ''' index, which the click handlers depend on.
    ''' </summary>
    Private lblTpCierres(NUM_CIERRES) As Label
    Private lblAddrCierres(NUM_CIERRES) As Label
    Private cmdAddrCierres(NUM_CIERRES) As Button

    Private lblTrgCierres(NUM_CIERRES) As Label
    Private cmdTrgCierres(NUM_CIERRES) As Button

    Private lblStatusCierres(NUM_CIERRES) As Label
    Private cmdStatusCierres(NUM_CIERRES) As Button

    Private lblEtqDireccion As Label
    Private lblEtqNivel As Label
    Private lblEtqEstado As Label
    Private gbxConfigMdl As GroupBox

    'CheckBoxs Para los Modulos de DALTALIX
    Private cbxMntSistema As CheckBox
    Private cbxAtenuadores As CheckBox
    Private cbxCom485 As CheckBox
    Private cbxConfA1 As CheckBox
    Private cbxConfAtenuadores As CheckBox
    Private cbxConfMicAvan As CheckBox
    ''' <summary>
    ''' These buttons start disabled and are enabled through EnableParamMicAvan, which
    ''' BloqueaGUICierres calls when the A1 lock is applied.
    ''' </summary>
    Private cmdParamMicAvan(NUM_CIERRES) As Button

    ''' <summary>
    ''' These are the values handed to the popup editor. Slot 0 is initialised too, but no button
    ''' points to it.
    ''' </summary>
    Private goParamMicAvan(NUM_CIERRES) As tParamMicAvan

    '================
    'Delegados
    '================
    Delegate Sub EscribeEstadoCierre_CB(ByVal Indice As Integer, ByVal Texto As String)
    Delegate Sub EscribeTriggerCierre_CB(ByVal Indice As Integer, ByVal Texto As String)
    Delegate Sub EscribeAddressCierre_CB(ByVal Indice As Integer, ByVal Testo As String)

    '===============
    'Manejadores de eventos
    '===============

    Public Event solicitudCambioAddressCierre(ByVal Indice As Integer, ByVal Valor As Boolean)
    Public Event solicitudCambioTriggerCierre(ByVal Indice As Integer, ByVal Valor As Boolean)
    Public Event solicitudCambioStatusCierre(ByVal Indice As Integer, ByVal Valor As Boolean)
    ''' <summary>
    ''' Nivel is Integer, but the callers pass the Boolean Trigger, which VB converts to -1 for True
    ''' and 0 for False.
    ''' </summary>
    Public Event configuraCierre(ByVal Indice As Integer, ByVal Salida As Boolean, ByVal Nivel As Integer)

    Public Event SolicitudCambioStatusCbxCom485(ByVal Valor As Boolean)
    Public Event SolicitudCambioStatusCbxMntSistema(ByVal Valor As Boolean)
    Public Event SolicitudCambioStatusCbxAtenuadores(ByVal Valor As Boolean)

    Public Event SolicitudCambioStatusCbxConfA1(ByVal Valor As Boolean)
    Public Event SolicitudCambioStatusCbxConfAtenuadores(ByVal Valor As Boolean)
    Public Event solicitudCambioStatusCbxConfMicAvan(ByVal Valor As Boolean)

    ''' <summary>
    ''' Relays, unchanged, the values a popup editor reports through changeValueParam.
    ''' </summary>
    Public Event solicitudCambioParamMicAvan(ByVal idCierre As Integer, ByVal enableC As Boolean, ByVal aten As Boolean, ByVal entr As Integer, ByVal pri As Integer, ByVal cierreS As Integer, ByVal subMapC As Integer, ByVal salidaC() As Integer)

    ''' <summary>
    ''' par is assigned before createControls because every control is parented to it. With On Error
    ''' Resume Next, a failing statement is skipped and construction goes on.
    ''' </summary>
    Public Sub New(ByVal _x_Pos As Integer, ByVal _y_Pos As Integer, ByVal _parent As Object)

        On Error Resume Next

        x_Pos = _x_Pos
        y_Pos = _y_Pos
        par = _parent
        createControls()
        inicializaParamMicAvan()
    End Sub

    ''' <summary>
    ''' Each control's left edge is the previous control's right edge plus a gap. For row 1 that
    ''' gives the direction label at 75, its button at 130, the level label at 259, its button at
    ''' 319, the status label at 444, its button at 509 and the parameter button at 623, ending at
    ''' 733.
    ''' </summary>
    Private Sub createControls()

        On Error Resume Next
        Dim yLocation As Integer
        Dim x As Integer

        Dim t As Integer

        ' The first row's top is at 160, and each following row is 25 lower, so row 16 starts at
        ' 535.
        yLocation = 160 'valor fijo

        For t = 1 To NUM_CIERRES
            lblTpCierres(t) = New Label
            ' TabIndex doubles as the closure number that the shared click handlers read back.
            lblTpCierres(t).TabIndex = t
            lblTpCierres(t).Text = "Cierre " & t.ToString()
            lblTpCierres(t).Parent = par
            lblTpCierres(t).SetBounds(20, yLocation, 50, 15)
            lblTpCierres(t).TextAlign = Drawing.ContentAlignment.MiddleCenter

            lblAddrCierres(t) = New Label
            lblAddrCierres(t).TabIndex = t
            lblAddrCierres(t).Parent = par
            lblAddrCierres(t).SetBounds(lblTpCierres(t).Left + lblTpCierres(t).Width + 5, yLocation, 45, 18)
            lblAddrCierres(t).Text = CIERRE_ENTRADA
            lblAddrCierres(t).BackColor = Drawing.Color.White
            lblAddrCierres(t).TextAlign = Drawing.ContentAlignment.MiddleCenter

            cmdAddrCierres(t) = New Button
            cmdAddrCierres(t).TabIndex = t
            cmdAddrCierres(t).Parent = par
            cmdAddrCierres(t).SetBounds(lblAddrCierres(t).Left + lblAddrCierres(t).Width + 10, yLocation, 104, 20)
            cmdAddrCierres(t).Text = "Entrada / Salida"
            ' All rows share this handler, which finds its row through the sender's TabIndex.
            AddHandler cmdAddrCierres(t).Click, AddressOf ClickBoton_AddrCierres

            lblTrgCierres(t) = New Label
            lblTrgCierres(t).TabIndex = t
            lblTrgCierres(t).Parent = par
            lblTrgCierres(t).SetBounds(cmdAddrCierres(t).Left + cmdAddrCierres(t).Width + 25, yLocation, 50, 18)
            lblTrgCierres(t).Text = NIVEL_BAJO
            lblTrgCierres(t).BackColor = Drawing.Color.White
            lblTrgCierres(t).TextAlign = Drawing.ContentAlignment.MiddleCenter

            cmdTrgCierres(t) = New Button
            cmdTrgCierres(t).TabIndex = t
            cmdTrgCierres(t).Parent = par
            cmdTrgCierres(t).SetBounds(lblTrgCierres(t).Left + lblTrgCierres(t).Width + 10, yLocation, 100, 20)
            cmdTrgCierres(t).Text = "N. Alto / N. Bajo"
            AddHandler cmdTrgCierres(t).Click, AddressOf ClickBoton_TriggerCierres

            lblStatusCierres(t) = New Label
            lblStatusCierres(t).TabIndex = t
            lblStatusCierres(t).Parent = par
            lblStatusCierres(t).SetBounds(cmdTrgCierres(t).Left + cmdTrgCierres(t).Width + 25, yLocation, 55, 18)
            lblStatusCierres(t).Text = CIERRE_DESACTIVO
            lblStatusCierres(t).TextAlign = Drawing.ContentAlignment.MiddleCenter
            lblStatusCierres(t).BackColor = Drawing.Color.White

            cmdStatusCierres(t) = New Button
            cmdStatusCierres(t).TabIndex = t
            cmdStatusCierres(t).Parent = par
            cmdStatusCierres(t).SetBounds(lblStatusCierres(t).Left + lblStatusCierres(t).Width + 10, yLocation, 104, 20)
            cmdStatusCierres(t).Text = "Activo / Desactivo"
            AddHandler cmdStatusCierres(t).Click, AddressOf ClickBoton_StatusCierres

            cmdParamMicAvan(t) = New Button
            cmdParamMicAvan(t).TabIndex = t
            cmdParamMicAvan(t).Parent = par
            cmdParamMicAvan(t).SetBounds(cmdStatusCierres(t).Left + cmdStatusCierres(t).Width + 10, yLocation, 110, 20)
            cmdParamMicAvan(t).Text = "Param. Mic. Avan."
            ' The button starts disabled and is enabled only through EnableParamMicAvan.
            cmdParamMicAvan(t).Enabled = False
            AddHandler cmdParamMicAvan(t).Click, AddressOf ClickBoton_ParamMicAvan

            yLocation = yLocation + 25
        Next

        ' The column headers sit at y 135, above the first row at 160.
        x = 135

        lblEtqDireccion = New Label
        lblEtqDireccion.Parent = par
        lblEtqDireccion.Text = "Direccion del Cierre"
        lblEtqDireccion.TextAlign = Drawing.ContentAlignment.MiddleCenter
        ' Centers the header over the span from the direction label to the end of its button: (75
        ' + 130 + 104) / 2 = 154.5, and subtracting half the width (50) gives about 104.
        lblEtqDireccion.SetBounds(((lblAddrCierres(1).Left + cmdAddrCierres(1).Left + cmdAddrCierres(1).Width) / 2) - 50, x, 100, 15)

        lblEtqNivel = New Label
        lblEtqNivel.Parent = par
        lblEtqNivel.TextAlign = Drawing.ContentAlignment.MiddleCenter

        lblEtqNivel.Text = "Nivel del Cierre en Reposo"
        ' The second assignment replaces the first, so the header reads "Activación del Cierre".
        lblEtqNivel.Text = "Activación del Cierre"
        lblEtqNivel.SetBounds(((lblTrgCierres(1).Left + cmdTrgCierres(1).Left + cmdTrgCierres(1).Width) / 2) - 68, x, 135, 15)

        lblEtqEstado = New Label
        lblEtqEstado.Parent = par
        lblEtqEstado.TextAlign = Drawing.ContentAlignment.MiddleCenter
        lblEtqEstado.Text = "Estado del Cierre"
        lblEtqEstado.SetBounds(((lblStatusCierres(1).Left + cmdStatusCierres(1).Left + cmdStatusCierres(1).Width) / 2) - 45, x, 90, 15)


        'Creamos el Gbx para el manejo de las configuraciones de modulos de DALTALIX
        gbxConfigMdl = New GroupBox
        gbxConfigMdl.Parent = par
        gbxConfigMdl.Text = "Configuración del Modulo"
        ' The group box is 580 wide and centered on the parent's width. Its height is 25 + 15 + 2
        ' + 15 + 15 = 72.
        gbxConfigMdl.SetBounds(((par.width) / 2) - 290, 50, 580, (25 + 15 + 2 + 15 + 15))

        'creamos los checks
        Dim xloc As Integer = 50
        ' The checkboxes sit in two rows, at y 25 and y 25 + 15 + 2 = 42.
        Dim yLoc As Integer = 25
        cbxMntSistema = New CheckBox
        cbxMntSistema.Parent = gbxConfigMdl
        cbxMntSistema.Text = "Monitor del Sistema"
        cbxMntSistema.SetBounds(xloc, yLoc, 120, 15)
        ' The handler hooks Click, not CheckedChanged. Setting Checked from code, as
        ' updateConfigMdlExp does, does not raise Click, so syncing from code fires no request
        ' event.
        AddHandler cbxMntSistema.Click, AddressOf cbxMntSistema_Checked_Changed

        cbxAtenuadores = New CheckBox
        cbxAtenuadores.Parent = gbxConfigMdl
        cbxAtenuadores.Text = "Atenuadores"
        cbxAtenuadores.SetBounds(xloc, (yLoc + cbxMntSistema.Height + 2), 100, 15)
        AddHandler cbxAtenuadores.Click, AddressOf cbxAtenuadores_Checked_Changed

        cbxCom485 = New CheckBox
        cbxCom485.Parent = gbxConfigMdl
        cbxCom485.Text = "Comunicaciones RS-485"
        ' The second column starts at x 50 + 10 + 120 = 180.
        cbxCom485.SetBounds(xloc + 10 + cbxMntSistema.Width, yLoc, 150, 15)
        AddHandler cbxCom485.Click, AddressOf cbxCom485_Checked_Changed

        cbxConfA1 = New CheckBox
        cbxConfA1.Parent = gbxConfigMdl
        cbxConfA1.Text = "Control local de micrófonos A1"
        cbxConfA1.SetBounds(((xloc + 10) + (cbxMntSistema.Width)), (yLoc + cbxMntSistema.Height + 2), 160, 20)
        AddHandler cbxConfA1.Click, AddressOf cbxConfA1_Checked_Changed

        cbxConfAtenuadores = New CheckBox
        cbxConfAtenuadores.Parent = gbxConfigMdl
        cbxConfAtenuadores.Text = "Atenuador pulsación micrófono A1"
        ' The third column starts at x 50 + 107 + 160 + 40 = 357, and this box is raised 3 pixels
        ' to y 22.
        cbxConfAtenuadores.SetBounds(xloc + 107 + cbxConfA1.Width + 40, yLoc - 3, 200, 20)
        ' The box stays disabled until EnableConfigAten(True), which BloqueaGUICierres calls while
        ' the A1 lock is on.
        cbxConfAtenuadores.Enabled = False
        AddHandler cbxConfAtenuadores.Click, AddressOf cbxConfAtenuadores_Checked_Changed

        cbxConfMicAvan = New CheckBox
        cbxConfMicAvan.Parent = gbxConfigMdl
        cbxConfMicAvan.Text = "Configuración Microfonos Avan."
        ' x is 50 + 107 + 200 = 357, the same column as the box above, on the second row.
        cbxConfMicAvan.SetBounds(xloc + 107 + cbxConfAtenuadores.Width, yLoc + cbxMntSistema.Height + 3, 200, 20)
        AddHandler cbxConfMicAvan.Click, AddressOf cbxConfMicAvan_Checked_Changed

    End Sub

    ''' <summary>
    ''' Safe to call from any thread: if the label belongs to another thread, the method invokes
    ''' itself there with the same arguments and blocks until it is done. The text is written only
    ''' when it differs.
    ''' </summary>
    Private Sub EscribeEstadoCierre(ByVal Indice As Integer, ByVal Texto As String)
        On Error Resume Next
        Dim t As EscribeEstadoCierre_CB

        If lblStatusCierres(Indice).InvokeRequired Then
            t = New EscribeEstadoCierre_CB(AddressOf EscribeEstadoCierre)
            lblStatusCierres(Indice).Invoke(t, New Object() {Indice, Texto})
        Else
            If lblStatusCierres(Indice).Text <> Texto Then
                lblStatusCierres(Indice).Text = Texto
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same thread marshalling and write-on-change pattern as EscribeEstadoCierre, for
    ''' the level label.
    ''' </summary>
    Private Sub EscribeTriggerCierre(ByVal Indice As Integer, ByVal Texto As String)
        On Error Resume Next
        Dim t As EscribeTriggerCierre_CB

        If lblTrgCierres(Indice).InvokeRequired Then
            t = New EscribeTriggerCierre_CB(AddressOf EscribeTriggerCierre)
            lblTrgCierres(Indice).Invoke(t, New Object() {Indice, Texto})

        Else
            If lblTrgCierres(Indice).Text <> Texto Then
                lblTrgCierres(Indice).Text = Texto
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same thread marshalling and write-on-change pattern, for the direction label.
    ''' </summary>
    Private Sub EscribeAddressCierre(ByVal Indice As Integer, ByVal Texto As String)
        On Error Resume Next
        Dim t As EscribeAddressCierre_CB

        If lblAddrCierres(Indice).InvokeRequired Then
            t = New EscribeAddressCierre_CB(AddressOf EscribeAddressCierre)
            lblTrgCierres(Indice).Invoke(t, New Object() {Indice, Texto})

        Else
            If lblAddrCierres(Indice).Text <> Texto Then
                lblAddrCierres(Indice).Text = Texto
            End If
        End If

    End Sub

    ''' <summary>
    ''' Callers must pass 1 to NUM_CIERRES, since slot 0 has no buttons. The status button is
    ''' enabled only for outputs, because an input's state is read from the hardware through
    ''' RefrescaCierresAddres_Entrada, and never while the A1 option locks the closures.
    ''' </summary>
    Private Sub UpdateGUI(ByVal Indice As Integer)

        If Cir(Indice).Direccion = False Then
            EscribeAddressCierre(Indice, CIERRE_ENTRADA)
            ' An input's status button is always turned off here.
            If cmdStatusCierres(Indice).Enabled = True Then cmdStatusCierres(Indice).Enabled = False
        Else
            EscribeAddressCierre(Indice, CIERRE_SALIDA)
            ' The A1 flag only prevents re-enabling: a status button that is already enabled stays
            ' enabled even while the flag is set.
            If cmdStatusCierres(Indice).Enabled = False And Not cnfMdlExp(IND_CONF_A1) Then cmdStatusCierres(Indice).Enabled = True
        End If

        If Cir(Indice).Trigger = True Then
            EscribeTriggerCierre(Indice, NIVEL_ALTO)
        Else
            EscribeTriggerCierre(Indice, NIVEL_BAJO)
        End If

        If Cir(Indice).Estado = True Then
            EscribeEstadoCierre(Indice, CIERRE_ACTIVO)
        Else
            EscribeEstadoCierre(Indice, CIERRE_DESACTIVO)
        End If
    End Sub

    ''' <summary>
    ''' Sender is late bound and must have Checked. After a click, the box shows exactly what
    ''' cnfMdlExp holds, whatever the automatic toggle did.
    ''' </summary>
    Private Sub updateGUI_CONFIG(ByVal Sender As Object, ByVal Index As Integer)
        On Error Resume Next

        Sender.Checked = cnfMdlExp(Index)

    End Sub

    ''' <summary>
    ''' An index outside 1 to 16 is ignored, and Enabled is written only on change. The argument
    ''' order here and in EnableTrgCierres is (Estado, Index), but EnableStatusCierres and
    ''' EnableParamMicAvan take (Index, Estado).
    ''' </summary>
    Public Sub EnableAddrCierres(ByVal Estado As Boolean, ByVal Index As Integer)

        If Index >= 1 And Index <= NUM_CIERRES Then
            If cmdAddrCierres(Index).Enabled <> Estado Then
                cmdAddrCierres(Index).Enabled = Estado
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the state to rows 1 to NUM_CIERRES.
    ''' </summary>
    Public Sub EnableAddrCierres(ByVal Estado As Boolean)
        Dim t As Integer
        For t = 1 To NUM_CIERRES
            EnableAddrCierres(Estado, t)
        Next
    End Sub

    Public Sub EnableTrgCierres(ByVal Estado As Boolean, ByVal Index As Integer)
        If Index >= 1 And Index <= NUM_CIERRES Then
            If cmdTrgCierres(Index).Enabled <> Estado Then
                cmdTrgCierres(Index).Enabled = Estado
            End If
        End If
    End Sub

    Public Sub EnableTrgCierres(ByVal Estado As Boolean)
        Dim t As Integer
        For t = 1 To NUM_CIERRES
            EnableTrgCierres(Estado, t)
        Next
    End Sub

    ''' <summary>
    ''' Index comes first here, unlike EnableAddrCierres. An out-of-range index is ignored.
    ''' </summary>
    Public Sub EnableStatusCierres(ByVal Index As Integer, ByVal Estado As Boolean)

        If Index >= 1 And Index <= NUM_CIERRES And Not (cmdStatusCierres(Index).Enabled = Estado) Then

            cmdStatusCierres(Index).Enabled = Estado

        End If
    End Sub

    Public Sub EnableStatusCierres(ByVal Estado As Boolean)
        Dim t As Integer
        For t = 1 To NUM_CIERRES
            EnableStatusCierres(t, Estado)
        Next
    End Sub

    ''' <summary>
    ''' Applies to every row, which is the form BloqueaGUICierres uses.
    ''' </summary>
    Public Sub EnableParamMicAvan(ByVal Estado As Boolean)
        Dim t As Integer
        For t = 1 To NUM_CIERRES
            EnableParamMicAvan(t, Estado)
        Next
    End Sub

    Public Sub EnableParamMicAvan(ByVal Index As Integer, ByVal Estado As Boolean)
        If Index >= 1 And Index <= NUM_CIERRES And Not (cmdParamMicAvan(Index).Enabled = Estado) Then

            cmdParamMicAvan(Index).Enabled = Estado

        End If
    End Sub

    ''' <summary>
    ''' Writes the label directly, without Invoke and without touching Cir, so the next UpdateGUI
    ''' for this row rewrites it from Cir(Index).Trigger.
    ''' </summary>
    Public Sub RefrescaTriggerCierres(ByVal Index As Integer, ByVal Trigger As Boolean)

        If Index > 0 And Index <= NUM_CIERRES Then
            If Trigger = True Then
                lblTrgCierres(Index).Text = NIVEL_ALTO
            Else
                lblTrgCierres(Index).Text = NIVEL_BAJO
            End If

        End If
    End Sub

    ''' <summary>
    ''' Like RefrescaTriggerCierres, this changes only the label, and Cir(Index).Estado stays as it
    ''' was.
    ''' </summary>
    Public Sub RefrescaStatusCierres(ByVal Index As Integer, ByVal Status As Boolean)

        If Index > 0 And Index <= NUM_CIERRES Then
            If Status = True Then
                lblStatusCierres(Index).Text = CIERRE_ACTIVO
            Else
                lblStatusCierres(Index).Text = CIERRE_DESACTIVO
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes a hardware reading only for a row configured as input; output rows ignore it. For
    ''' example, row 3 as input with vCierre True sets Cir(3).Estado to True, and the label shows
    ''' "Activo".
    ''' </summary>
    Public Sub RefrescaCierresAddres_Entrada(ByVal Index As Integer, ByVal vCierre As Boolean)

        If Cir(Index).Direccion = False And (Index >= 1 And Index <= NUM_CIERRES) Then
            'Si el cierre es de entrada , el estado es la revision del hardware
            Cir(Index).Estado = vCierre
            UpdateGUI(Index)
        End If

    End Sub

    ''' <summary>
    ''' Replaces the whole record for the row and redraws it. An out-of-range index is ignored.
    ''' </summary>
    Public Sub updateCierre(ByVal Index As Integer, ByVal c As tCierre)

        If Index >= 1 And Index <= NUM_CIERRES Then
            Cir(Index) = c
            UpdateGUI(Index)
        End If

    End Sub

    ''' <summary>
    ''' Pushes cnfMdlExp into the checkboxes, flipping only the mismatched ones. Call it after
    ''' updateVarConfigMdlExp; setting Checked here raises no Click, so no request events go out.
    ''' </summary>
    Public Sub updateConfigMdlExp()
        'Actualizamos la Gui
        If cnfMdlExp(IND_ATENUADORES) <> cbxAtenuadores.Checked Then
            cbxAtenuadores.Checked = Not (cbxAtenuadores.Checked)
        End If

        If cnfMdlExp(IND_COM485) <> cbxCom485.Checked Then
            cbxCom485.Checked = Not (cbxCom485.Checked)
        End If

        If cnfMdlExp(IND_MNT_SISTEMA) <> cbxMntSistema.Checked Then
            cbxMntSistema.Checked = Not (cbxMntSistema.Checked)
        End If

        If cnfMdlExp(IND_CONF_A1) <> cbxConfA1.Checked Then
            cbxConfA1.Checked = Not (cbxConfA1.Checked)
            ' The closure lock follows only a change of the A1 box; when the box already matches,
            ' BloqueaGUICierres is not called.
            BloqueaGUICierres(cbxConfA1.Checked)
        End If

        If cnfMdlExp(IND_CONF_ATEN) <> cbxConfAtenuadores.Checked Then
            cbxConfAtenuadores.Checked = Not (cbxConfAtenuadores.Checked)
        End If

        If cnfMdlExp(IND_CONF_MIC_AVAN) <> cbxConfMicAvan.Checked Then
            cbxConfMicAvan.Checked = Not (cbxConfMicAvan.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Stores the flag only, and the checkboxes stay unchanged until updateConfigMdlExp runs. index
    ''' must be one of the IND_ constants, 0 to 5.
    ''' </summary>
    Public Sub updateVarConfigMdlExp(ByVal index As Integer, ByVal valor As Boolean)
        If cnfMdlExp(index) <> valor Then
            cnfMdlExp(index) = valor
        End If
    End Sub

    ''' <summary>
    ''' id must be 0 to 16. salida may hold at most 16 elements, since Array.Copy fills the 16-slot
    ''' .salida set up by inicializaParamMicAvan; a shorter array leaves the remaining entries as
    ''' they were.
    ''' </summary>
    Public Sub updateParamMicAvan(ByVal id As Integer, ByVal enable As Boolean, ByVal aten As Boolean, ByVal entrada As Integer, ByVal prio As Integer, ByVal cierreSa As Integer, ByVal subMaps As Integer, ByVal salida() As Integer)
        With goParamMicAvan(id)
            .enable = enable
            .atenuador = aten
            .entrada = entrada
            .prioridad = prio
            .cierreSalida = cierreSa
            .subMap = subMaps
            Array.Copy(salida, .salida, salida.Length)
        End With
    End Sub

    ''' <summary>
    ''' True locks the rows: direction, level and status buttons off, and the attenuator box and
    ''' parameter buttons on. False reverses this, re-enabling status only for outputs.
    ''' </summary>
    Public Sub BloqueaGUICierres(ByVal Enabled As Boolean)

        Dim Index As Integer

        For Index = 1 To NUM_CIERRES

            EnableAddrCierres(Not (Enabled), Index)
            EnableTrgCierres(Not (Enabled), Index)
            If Enabled = True Then
                EnableStatusCierres(Index, False)
                ' These group-wide calls repeat with the same value on every pass, so the result
                ' equals a single call.
                EnableConfigAten(True)
                EnableParamMicAvan(True)
            Else
                ' Direccion True (output) gets the status button back, and an input keeps it off.
                EnableStatusCierres(Index, Cir(Index).Direccion)
                EnableConfigAten(False)
                EnableParamMicAvan(False)
            End If

        Next


    End Sub

    ''' <summary>
    ''' Unlike EnableConfigAten, this writes Enabled without comparing first.
    ''' </summary>
    Public Sub EnableComunicaciones485(ByVal Estado As Boolean)
        cbxCom485.Enabled = Estado
    End Sub

    Public Sub EnableConfigMicA1(ByVal Estado As Boolean)
        cbxConfA1.Enabled = Estado
    End Sub

    Public Sub EnableConfigAten(ByVal Estado As Boolean)
        If cbxConfAtenuadores.Enabled <> Estado Then
            cbxConfAtenuadores.Enabled = Estado
        End If
    End Sub

    ''' <summary>
    ''' The clicked button's TabIndex selects the row. Row 4 as input becomes output, shows
    ''' "Salida", and raises configuraCierre(4, True, 0 or -1).
    ''' </summary>
    Private Sub ClickBoton_AddrCierres(ByVal Sender As Object, ByVal e As System.EventArgs)
        Cir(Sender.TabIndex).Direccion = Not (Cir(Sender.TabIndex).Direccion)
        UpdateGUI(Sender.TabIndex)
        RaiseEvent configuraCierre(Sender.TabIndex, Cir(Sender.TabIndex).Direccion, Cir(Sender.TabIndex).Trigger)
    End Sub

    ''' <summary>
    ''' Toggles the level and raises configuraCierre with both direction and level, the same as the
    ''' direction handler.
    ''' </summary>
    Private Sub ClickBoton_TriggerCierres(ByVal Sender As Object, ByVal e As System.EventArgs)
        Cir(Sender.TabIndex).Trigger = Not Cir(Sender.TabIndex).Trigger
        UpdateGUI(Sender.TabIndex)
        RaiseEvent configuraCierre(Sender.TabIndex, Cir(Sender.TabIndex).Direccion, Cir(Sender.TabIndex).Trigger)
    End Sub

    ''' <summary>
    ''' Only the status changes, and this raises the separate status event, not configuraCierre.
    ''' </summary>
    Private Sub ClickBoton_StatusCierres(ByVal Sender As Object, ByVal e As System.EventArgs)
        Cir(Sender.TabIndex).Estado = Not (Cir(Sender.TabIndex).Estado)
        UpdateGUI(Sender.TabIndex)
        RaiseEvent solicitudCambioStatusCierre(Sender.TabIndex, Cir(Sender.TabIndex).Estado)
    End Sub

    ''' <summary>
    ''' Opens a modal editor filled with the closure's values as goParamMicAvan holds them at that
    ''' moment. Edits return through changeValueParam and are re-raised as
    ''' solicitudCambioParamMicAvan; goParamMicAvan itself is not changed here.
    ''' </summary>
    Private Sub ClickBoton_ParamMicAvan(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim control As mdlParamsMicAvan
        Dim Popup As PopupForm

        Popup = New PopupForm
        Popup.Text = "Parametros de configuración Cierre: "

        Popup.SetBounds(Popup.Left, Popup.Top, 410, 510)

        'GENERAMOS EL CONTROL DENTRO DE LA VENTANA
        control = New mdlParamsMicAvan(Popup.Left, Popup.Top, Popup)
        ' The handler is attached before the dialog opens, so every edit made while the popup is
        ' shown is relayed.
        AddHandler control.changeValueParam, AddressOf ParamMicAvan_ChangeValueParam

        'leer de la unidad el estado actual de sus parametros configurables 

        Connection.readParamsFromDALTALIX()
        'mostrar la ventana con sus datos actuales 
        control.setDatos(Sender.tabindex, Me.goParamMicAvan(Sender.tabindex).enable, Me.goParamMicAvan(Sender.tabindex).entrada, Me.goParamMicAvan(Sender.tabindex).prioridad, Me.goParamMicAvan(Sender.tabindex).atenuador, Me.goParamMicAvan(Sender.tabindex).cierreSalida, Me.goParamMicAvan(Sender.tabindex).subMap, Me.goParamMicAvan(Sender.tabindex).salida)

        ' ShowDialog blocks until the popup closes, and only then is it disposed.
        Popup.ShowDialog()
        Popup.Dispose()
    End Sub

    ''' <summary>
    ''' Flips the stored A1 flag, forces the box to match and raises the request. This path does not
    ''' call BloqueaGUICierres; only updateConfigMdlExp does.
    ''' </summary>
    Private Sub cbxConfA1_Checked_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.cnfMdlExp(IND_CONF_A1) = Not (Me.cnfMdlExp(IND_CONF_A1))
        updateGUI_CONFIG(sender, IND_CONF_A1)
        RaiseEvent SolicitudCambioStatusCbxConfA1(Me.cnfMdlExp(IND_CONF_A1))
    End Sub

    ''' <summary>
    ''' Flips the stored flag, forces the box to match and raises the request with the new value.
    ''' </summary>
    Private Sub cbxMntSistema_Checked_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Me.cnfMdlExp(IND_MNT_SISTEMA) = Not (Me.cnfMdlExp(IND_MNT_SISTEMA))
        updateGUI_CONFIG(sender, IND_MNT_SISTEMA)
        RaiseEvent SolicitudCambioStatusCbxMntSistema(Me.cnfMdlExp(IND_MNT_SISTEMA))
    End Sub

    ''' <summary>
    ''' Follows the same toggle, sync and raise sequence for the attenuator option.
    ''' </summary>
    Private Sub cbxAtenuadores_Checked_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Me.cnfMdlExp(IND_ATENUADORES) = Not (Me.cnfMdlExp(IND_ATENUADORES))
        updateGUI_CONFIG(sender, IND_ATENUADORES)
        RaiseEvent SolicitudCambioStatusCbxAtenuadores(Me.cnfMdlExp(IND_ATENUADORES))
    End Sub

    ''' <summary>
    ''' Follows the same toggle, sync and raise sequence for the RS-485 option.
    ''' </summary>
    Private Sub cbxCom485_Checked_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Me.cnfMdlExp(IND_COM485) = Not (Me.cnfMdlExp(IND_COM485))
        updateGUI_CONFIG(sender, IND_COM485)
        RaiseEvent SolicitudCambioStatusCbxCom485(Me.cnfMdlExp(IND_COM485))
    End Sub

    ''' <summary>
    ''' This box can only be clicked while enabled, which happens while the A1 lock is on.
    ''' </summary>
    Private Sub cbxConfAtenuadores_Checked_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Me.cnfMdlExp(IND_CONF_ATEN) = Not (Me.cnfMdlExp(IND_CONF_ATEN))
        updateGUI_CONFIG(sender, IND_CONF_ATEN)
        RaiseEvent SolicitudCambioStatusCbxConfAtenuadores(Me.cnfMdlExp(IND_CONF_ATEN))
    End Sub

    ''' <summary>
    ''' Follows the same toggle, sync and raise sequence for the advanced microphone option.
    ''' </summary>
    Private Sub cbxConfMicAvan_Checked_Changed(ByVal sender As Object, ByVal e As EventArgs)
        Me.cnfMdlExp(IND_CONF_MIC_AVAN) = Not (Me.cnfMdlExp(IND_CONF_MIC_AVAN))
        updateGUI_CONFIG(sender, IND_CONF_MIC_AVAN)
        RaiseEvent solicitudCambioStatusCbxConfMicAvan(Me.cnfMdlExp(IND_CONF_MIC_AVAN))
    End Sub

    ''' <summary>
    ''' Errors thrown by handlers of the re-raised event are skipped here.
    ''' </summary>
    Private Sub ParamMicAvan_ChangeValueParam(ByVal idCierre As Integer, ByVal enableC As Boolean, ByVal aten As Boolean, ByVal entr As Integer, ByVal pri As Integer, ByVal cierreS As Integer, ByVal subMapC As Integer, ByVal salidaC() As Integer)
        On Error Resume Next

        RaiseEvent solicitudCambioParamMicAvan(idCierre, enableC, aten, entr, pri, cierreS, subMapC, salidaC)

    End Sub

    ''' <summary>
    ''' Resets all slots from 0 to 16, including slot 0, which no button uses.
    ''' </summary>
    Private Sub inicializaParamMicAvan()
        Dim i As Integer

        For i = 0 To NUM_CIERRES
            With Me.goParamMicAvan(i)
                'inicialmente todos los cierres están desactivados y sin nada configurado
                .atenuador = False
                .enable = False
                .cierreSalida = 255
                .prioridad = 255
                .entrada = 255
                .subMap = 255
                ' An upper bound of NUM_CIERRES - 1 gives 16 entries, indexes 0 to 15, one per
                ' closure.
                ReDim .salida(NUM_CIERRES - 1)
                For j As Integer = 0 To .salida.Length - 1
                    .salida(j) = 255
                Next
            End With
        Next

    End Sub

End Class
