' Drives a request–reply exchange with a device over UDP, framing each command between STX and ETX
' characters. Connecting starts a probe timer that resends a configured command every 500 ms until
' a reply whose chosen slice matches the expected reply; that moves the state to OK and stores the
' reply as the device version. Once OK, a 1 ms send timer serves a priority queue first and then
' cycles through a refresh queue, keeping only one command outstanding: the Enviando flag is set
' on send and cleared only by a reply that echoes the command. Unanswered commands are resent by
' the timeout timer, and after too many resends the state falls back to connecting and probing
' restarts.
Namespace Protocolo_De_Comunicaciones
Friend Class clsProtocoloComunicacion
    ''' <summary>
    ''' Character codes wrapped around every outgoing command in RefrescoEquipo_Elapsed and
    ''' EnviaPorUDP.
    ''' </summary>
    Const STX As Integer = 2
    Const ETX As Integer = 3
    ''' <summary>
    ''' State codes held in estadoComunicaciones and passed to the events; SIN_CONEXION is the only
    ''' state from which Conectar starts.
    ''' </summary>
    Public Const OK As Integer = 1
    Public Const ER_EQUIPO As Integer = 2
    Public Const ER_CONEXION As Integer = 3
    Public Const ER_PERDIDA_CONEXION As Integer = 4
    Public Const ER_SIN_CONEXION As Integer = 5
    Public Const CONECTANDO As Integer = 6
    Public Const SIN_CONEXION As Integer = 7
    Public Const PARAMETROS_INCORRECTOS As Integer = 8

    ''' <summary>
    ''' Period in milliseconds of the probe timer while connecting.
    ''' </summary>
    Const REFRESCO_TIMER_EQUIPO As Integer = 500

    ''' <summary>
    ''' Describes the probe: command to send, expected reply, and the 1-based start and character
    ''' length of the part of the reply that must match.
    ''' </summary>
    Public Structure tValidezEquipo
        Dim Comando As String
        Dim Respuesta As String
        Dim PrincipioRespuesta As Integer
        Dim FinalRespuesta As Integer
    End Structure


    ''' <summary>
    ''' First position of the 1-based refresh queue; the round-robin index wraps back to it.
    ''' </summary>
    Public Const INDICE_INSERCION As Integer = 1
    ''' <summary>
    ''' Default resend period in ms; with MAX_INTENTOS = 50 an unanswered command is resent 51
    ''' times, about 10.4 s at 200 ms, before probing restarts.
    ''' </summary>
    Public Const TIMEOUT_POR_DEFECTO As Integer = 200
    Public Const TIEMPODESCONEXION_POR_DEFECTO As Integer = 10000
    Public Const IP_POR_DEFECTO As String = "192.168.0.89"
    Public Const PUERTO_POR_DEFECTO As String = "2000"
    Public Const MAX_INTENTOS As Integer = 50


    ''' <summary>
    ''' Period in ms of the send timer that polls the queues.
    ''' </summary>
    Private Const TIEMPO_ENVIO As Integer = 1
    Private Const NUM_ESPERA_ENVIO_MAX As Integer = 1000 / TIEMPO_ENVIO


    Private sckUDP As Socket.UDP
    Private estadoComunicaciones As Integer
    ''' <summary>
    ''' colaEnvio holds refresh commands that are sent in turn and never removed; colaEnvioPrio
    ''' holds one-off commands, served first and removed as they are sent.
    ''' </summary>
    Private colaEnvio As Collection
    Private colaEnvioPrio As Collection
    Private libreriaActiva As Boolean

    Public Event EstadoComunicacion(ByVal Estado As Integer)
    Public Event RefrescoDatos(ByVal Estado As Integer, ByVal Datos As String, ByVal Comando As String, ByVal Ip As String, ByVal Puerto As Integer, ByVal Ms As Integer)
    Public Event RecepcionDatos(ByVal Estado As Integer, ByVal Datos As String, ByVal Comando As String)

    Private comandoEquipoCorrecto As tValidezEquipo
    Private tmrEquipo As Timers.Timer
    Private tmrTimeOut As Timers.Timer
    Private tmrEquipoDesconectado As Timers.Timer
    ''' <summary>
    ''' Last command sent, without framing; replies are matched against it and timeouts resend it.
    ''' </summary>
    Private comandoActual As String
    ''' <summary>
    ''' Resends since the last accepted reply.
    ''' </summary>
    Private nIntentos As Integer
    Private Indice_Refresco As Integer
    ''' <summary>
    ''' True while a command awaits its reply or the link is not OK; TmrEnvio sends nothing while it
    ''' is set.
    ''' </summary>
    Private Enviando As Boolean
    Private TmrEnvio As Timers.Timer

    Private versionEquipo As String

    '********************************************
    'Creador Propio
    '********************************************
    Public Sub New()
        ' The object starts disconnected with IP_POR_DEFECTO, port 2000 and a 200 ms timeout;
        ' nothing is sent until Conectar.
        MyBase.New()
        Call InicializaVariablesFlag(IP_POR_DEFECTO, PUERTO_POR_DEFECTO, TIMEOUT_POR_DEFECTO)
    End Sub
    Public Sub New(ByVal Ip As String, ByVal Puerto As String, ByVal timeOut As Integer)
        MyBase.New()
        Call InicializaVariablesFlag(Ip, Puerto, timeOut)
    End Sub

    '********************************************
    'Destructor
    '********************************************
    Public Sub dispose()
        estadoComunicaciones = SIN_CONEXION
        Indice_Refresco = INDICE_INSERCION
        libreriaActiva = False
        Try
            tmrEquipo.Enabled = False
            tmrEquipo = Nothing

            tmrTimeOut.Enabled = False
            tmrTimeOut = Nothing

            If Not colaEnvio Is Nothing Then colaEnvio.Clear()
            colaEnvio = Nothing
            If Not colaEnvioPrio Is Nothing Then colaEnvioPrio.Clear()
            colaEnvioPrio = Nothing

            If Not sckUDP Is Nothing Then sckUDP.Close()
            sckUDP = Nothing

            TmrEnvio.Enabled = False
            TmrEnvio = Nothing

        Catch ex As Exception

        End Try
    End Sub

    '********************************************
    'PROPIEDADES
    '********************************************
    Public Property DireccionIP() As String
        Get
            DireccionIP = sckUDP.RemoteHost
        End Get
        Set(ByVal Value As String)
            sckUDP.RemoteHost = Value
        End Set
    End Property
    Public Property Puerto() As String
        Get
            Puerto = CStr(sckUDP.RemotePort)
        End Get
        Set(ByVal Value As String)
            sckUDP.RemotePort = CInt(Value)
        End Set
    End Property
    Public Property TimeOut()
        Get
            ' TimeOut is untyped; the value goes straight to the timeout timer's Interval in
            ' milliseconds, which sets the resend period.
            TimeOut = tmrTimeOut.Interval
        End Get
        Set(ByVal Value)
            tmrTimeOut.Interval = Value
        End Set
    End Property
    Public Property TiempoDesconexionEquipo() As Integer
        Get
            ' Interval in ms of the timer whose elapse reports the current state through
            ' EstadoComunicacion.
            TiempoDesconexionEquipo = tmrEquipoDesconectado.Interval
        End Get
        Set(ByVal Value As Integer)
            tmrEquipoDesconectado.Interval = Value
        End Set
    End Property

    '********************************************
    'Control de Conexion
    '********************************************
    Public Sub Conectar()
        On Error Resume Next

        ' Calls while connecting or connected are ignored.
        If estadoComunicaciones <> SIN_CONEXION Then Exit Sub

        ' A probe must first be set with configComandoConexion; without one the state stays
        ' SIN_CONEXION.
        If Not Trim(comandoEquipoCorrecto.Comando) = "" And Not Trim(comandoEquipoCorrecto.Respuesta) = "" Then
            'Activo el comando de refresco para comprobar
            'la respuesta enviada por el equipo
            tmrEquipo.Enabled = True
            estadoComunicaciones = CONECTANDO
            ' The refresh queue restarts from its first command and the stored version is cleared,
            ' so a stale value is not reported.
            Indice_Refresco = INDICE_INSERCION
            versionEquipo = ""
        Else
            'Paso un parametro no correcto al configurar
            'el protocolo
            RaiseEvent EstadoComunicacion(PARAMETROS_INCORRECTOS)
        End If
    End Sub
    Public Sub Desconectar()
        On Error Resume Next

        If estadoComunicaciones <> SIN_CONEXION Then
            estadoComunicaciones = SIN_CONEXION
            Indice_Refresco = INDICE_INSERCION
            versionEquipo = ""
            ' Probing, retries and sending stop with the link; Conectar starts the probe again.
            tmrEquipo.Enabled = False
            tmrTimeOut.Enabled = False
            TmrEnvio.Enabled = False
        End If
    End Sub
    Function EstadoConexionEquipo() As Integer
        On Error Resume Next
        EstadoConexionEquipo = estadoComunicaciones
    End Function

    '********************************************
    'Comando de Refresco de Equipo
    '********************************************
    Sub configComandoConexion(ByVal Cmd As String, ByVal RespuestaCmd As String, ByVal InicioRsp As Integer, ByVal TopeRsp As Integer)
        ' Bad input leaves any earlier probe unchanged and only raises PARAMETROS_INCORRECTOS.
        On Error Resume Next
        ' TopeRsp is a character count, so only the start is checked: it must fall within the
        ' expected reply.
        If Not Trim(Cmd) = "" And Not Trim(RespuestaCmd) = "" And InicioRsp <= Len(RespuestaCmd) Then
            comandoEquipoCorrecto.Comando = Cmd
            comandoEquipoCorrecto.Respuesta = RespuestaCmd
            comandoEquipoCorrecto.PrincipioRespuesta = InicioRsp
            comandoEquipoCorrecto.FinalRespuesta = TopeRsp
        Else
            'Paso un parametro no correcto al configurar
            'el protocolo
            RaiseEvent EstadoComunicacion(PARAMETROS_INCORRECTOS)
        End If
    End Sub
    Sub configComandoConexion(ByVal cmd As String, ByVal RespuestaCmd As String)
        On Error Resume Next
        ' Matches the whole expected reply: for "ABC12" the start is 1 and the length 5.
        configComandoConexion(cmd, RespuestaCmd, 1, Len(RespuestaCmd))
    End Sub
    Sub configComandoConexion(ByVal cmd As tValidezEquipo)
        On Error Resume Next
        configComandoConexion(cmd.Comando, cmd.Respuesta, cmd.PrincipioRespuesta, cmd.FinalRespuesta)
    End Sub

    '********************************************
    'Metodo para comandos que no son de Refresco
    '********************************************
    'Modo asincrono
    Sub AgregaComandoPrio(ByVal comand As String)
        ' Commands starting with "F" are compared by the text before the first "|", so "F7|1"
        ' drops a queued "F7|0"; others drop exact duplicates; an "F" command without "|" drops
        ' nothing. The newest copy then goes to the end of the queue, and any error in the scan
        ' jumps to el so it is still added.
        On Error GoTo el
        Dim ind As Integer, max As Integer
        If Mid(comand, 1, 1) = "F" Then
            Dim indice As Integer, prefijo As String
            Dim ind2 As Integer, Cadena As String
            indice = InStr(comand, "|", CompareMethod.Text)
            If indice > 0 Then
                prefijo = Mid(comand, 1, indice - 1)
                max = colaEnvioPrio.Count
                For ind = 1 To max
                    ind2 = InStr(colaEnvioPrio(ind), "|", CompareMethod.Text)
                    If ind2 > 0 Then
                        Cadena = Mid(colaEnvioPrio(ind), 1, ind2 - 1)
                        If prefijo = Cadena Then
                            colaEnvioPrio.Remove(ind)
                            ind = ind - 1
                            max = max - 1
                        End If
                    End If
                Next

            End If
        Else
            max = colaEnvioPrio.Count
            For ind = 1 To max
                If comand = colaEnvioPrio(ind) Then
                    colaEnvioPrio.Remove(ind)
                    ind = ind - 1
                    max = max - 1
                End If
            Next
        End If
el:
        colaEnvioPrio.Add(comand)
    End Sub
    Sub AgregaComando(ByVal comand As String)
        On Error Resume Next
        colaEnvio.Add(comand)
    End Sub
    Sub AgregaComando(ByVal comand As Collection)
        On Error Resume Next
        ' The caller's collection itself becomes the refresh queue, not a copy of its items; the
        ' round-robin index keeps its value.
        colaEnvio = comand
    End Sub

    Function getVersionEquipo() As String
        On Error Resume Next
        ' The version is the trimmed reply that passed the probe; it is empty before that and
        ' after Conectar or Desconectar.
        getVersionEquipo = versionEquipo
    End Function

    '********************************************
    'INICIALIZACION DE VARIABLES
    '********************************************
    Private Sub InicializaVariablesFlag(ByVal ip As String, ByVal puerto As String, ByVal timeout As Integer)
        ' All four timers start disabled and their handlers are wired here; Enviando starts True
        ' so the send timer stays idle until the link is OK.
        On Error Resume Next
        estadoComunicaciones = SIN_CONEXION
        libreriaActiva = True
        colaEnvio = New Collection
        colaEnvioPrio = New Collection
        comandoEquipoCorrecto = New tValidezEquipo
        Indice_Refresco = INDICE_INSERCION
        nIntentos = 0
        comandoActual = ""
        Enviando = True


        sckUDP = New Socket.UDP
        sckUDP.RemoteHost = ip
        sckUDP.RemotePort = puerto

        'Evento de Recepcion de datos del socket
        AddHandler sckUDP.DataArrival, AddressOf socket_DataArrival

        'Creo el objeto timer para controlar TimeOuts
        tmrTimeOut = New Timers.Timer
        tmrTimeOut.Interval = timeout
        AddHandler tmrTimeOut.Elapsed, AddressOf TimeOut_Elapsed
        tmrTimeOut.Enabled = False

        'Creo el objeto timer para control del
        'estado de conexión con el equipo y los comandos
        'de refresco.
        tmrEquipo = New Timers.Timer
        AddHandler tmrEquipo.Elapsed, AddressOf RefrescoEquipo_Elapsed
        tmrEquipo.Interval = REFRESCO_TIMER_EQUIPO
        tmrEquipo.Enabled = False



        TmrEnvio = New Timers.Timer
        AddHandler TmrEnvio.Elapsed, AddressOf TmrEnvio_Elapsed
        TmrEnvio.Interval = TIEMPO_ENVIO
        TmrEnvio.Enabled = False

        tmrEquipoDesconectado = New Timers.Timer
        AddHandler tmrEquipoDesconectado.Elapsed, AddressOf DesconexionEquipo_Elapsed
        tmrEquipoDesconectado.Interval = TIEMPODESCONEXION_POR_DEFECTO
        tmrEquipoDesconectado.Enabled = False

        versionEquipo = ""
    End Sub


    Private Sub socket_DataArrival(ByVal bytesTotal As Integer)
        On Error Resume Next
        Dim Datos As String
        Datos = ""

        sckUDP.GetData(Datos)
        'Proceso Datos Recibidos

        'Detecto Actividad de Equipo
        'Los comandos de refresco avisan que
        'estoy conectado con el equipo

        If InStr(Datos, Mid(comandoActual, 1, Len(comandoActual) - 1), vbBinaryCompare) Then
            'Datos OK
            tmrTimeOut.Enabled = False
            nIntentos = 0
        Else
            Exit Sub
        End If



        If estadoComunicaciones = CONECTANDO Then
            'Compruebo si el equipo es el que se ha conectado
            If compruebaEquipoCorrecto(Datos) = True Then
                'El Equipo Responde Correctamente con los datos adecuados
                Enviando = False
                estadoComunicaciones = OK
                tmrEquipo.Enabled = False
                versionEquipo = Datos.Trim
            Else
                ' A reply from the wrong device keeps the link connecting, so the probe timer
                ' keeps resending.
                Enviando = True
                estadoComunicaciones = CONECTANDO
            End If
            RaiseEvent EstadoComunicacion(estadoComunicaciones)
        ElseIf estadoComunicaciones = OK Then
            RaiseEvent RecepcionDatos(estadoComunicaciones, Datos, comandoActual)
        End If

        ' Once OK, clearing Enviando is what lets TmrEnvio send the next queued command, so
        ' commands go out one per accepted reply.
        If estadoComunicaciones = OK Then
            Enviando = False
            TmrEnvio.Enabled = True
        End If


    End Sub
    ''' <summary>
    ''' Fires every timeout interval while a command is unanswered, because the timer repeats until
    ''' disabled.
    ''' </summary>
    Private Sub TimeOut_Elapsed()
        On Error Resume Next
        ' After more than MAX_INTENTOS resends the link is treated as lost: sending stops, the
        ' state returns to CONECTANDO and probing restarts. Enviando stays set until the next
        ' accepted reply clears it.
        If nIntentos > MAX_INTENTOS Then
            tmrTimeOut.Enabled = False
            TmrEnvio.Enabled = False
            nIntentos = 0
            comandoActual = ""
            estadoComunicaciones = CONECTANDO
            RaiseEvent EstadoComunicacion(estadoComunicaciones)
            tmrEquipo.Enabled = True
        Else
            nIntentos = nIntentos + 1
            EnviaPorUDP(comandoActual)
        End If
    End Sub
    Private Sub RefrescoEquipo_Elapsed()
        On Error Resume Next
        ' The timer is off while sending so ticks do not overlap.
        tmrEquipo.Enabled = False
        If Not comandoEquipoCorrecto.Comando = "" Then
            'Envio el Comando para el tEquipo y espero respuesta
            comandoActual = comandoEquipoCorrecto.Comando
            'Mandamos el comando por la red UDP
            sckUDP.SendData(Chr(STX) & comandoEquipoCorrecto.Comando & Chr(ETX))
            tmrTimeOut.Enabled = True
        End If
        ' A reply that arrived meanwhile may have ended the probing: it goes on only while connecting.
        If estadoComunicaciones = CONECTANDO Then tmrEquipo.Enabled = True
    End Sub
    Private Sub DesconexionEquipo_Elapsed()
        On Error Resume Next
        ' Reports the current state, not a new one, each time the disconnection timer fires.
        RaiseEvent EstadoComunicacion(estadoComunicaciones)
    End Sub

    Private Sub EnviaPorUDP(ByVal cadena As String)
        On Error Resume Next
        comandoActual = cadena
        'Mandamos el comando por la red UDP
        sckUDP.SendData(Chr(STX) & cadena & Chr(ETX))
    End Sub
    Private Function compruebaEquipoCorrecto(ByVal Cad As String) As Boolean
        On Error Resume Next
        ' Compares the same slice of expected and received text, Mid(text, start, length): with
        ' expected "ABC12 V3", start 1 and length 5, a reply "ABC12 V9" passes and "ABD12 V3"
        ' fails.
        If Mid(comandoEquipoCorrecto.Respuesta, comandoEquipoCorrecto.PrincipioRespuesta, comandoEquipoCorrecto.FinalRespuesta) = Mid(Cad, comandoEquipoCorrecto.PrincipioRespuesta, comandoEquipoCorrecto.FinalRespuesta) Then
            compruebaEquipoCorrecto = True
        Else
            compruebaEquipoCorrecto = False
        End If
    End Function

    Private Function HayComandoParaEnviar(ByRef cmd As String) As Boolean
        On Error Resume Next

        ' Priority commands come first and are removed; otherwise refresh commands are returned in
        ' turn without removal, the index wrapping so three queued commands give 1, 2, 3, 1. False
        ' only when both queues are empty.
        If colaEnvioPrio.Count > 0 Then
            cmd = colaEnvioPrio.Item(1)
            colaEnvioPrio.Remove(1)
            Return True
        End If

        If colaEnvio.Count > 0 Then
            cmd = colaEnvio.Item(Indice_Refresco)
            Indice_Refresco = Indice_Refresco + 1
            If Indice_Refresco > colaEnvio.Count Then Indice_Refresco = INDICE_INSERCION
            Return True
        End If

        Return False

    End Function
    Private Sub TmrEnvio_Elapsed()
        On Error Resume Next
        Dim cmd As String
        cmd = ""
        ' Sends only when OK and no command is outstanding, then starts the timeout for it.
        TmrEnvio.Enabled = False
        If Not Enviando Then
            If estadoComunicaciones = OK Then
                If HayComandoParaEnviar(cmd) Then
                    Enviando = True
                    'Mandamos el comando por la red UDP
                    EnviaPorUDP(cmd)
                    tmrTimeOut.Enabled = True
                End If
            End If
        End If
        ' Restarted in every case, so polling goes on until Desconectar, TimeOut_Elapsed or
        ' dispose turns it off.
        TmrEnvio.Enabled = True
    End Sub

End Class
End Namespace
