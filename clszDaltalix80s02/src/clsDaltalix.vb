Option Explicit On

Imports clszDaltalix80s02.Protocolo_De_Comunicaciones

<ComClass()> Public Class clsDALTALIX
#Region "Descripcion De Variables"
    ''' <summary>
    ''' Parametros holds a channel, bundle or decoded address. Parametros2 holds the sub-channel.
    ''' VParametros holds the value in caller units. ParametrosSNMP holds the value compared with
    ''' the cache. VParametrosS holds the text payload for letter commands.
    ''' </summary>
    Private Structure tParametros
        Public Parametros As Integer
        Public Parametros2 As Integer
        Public ParametrosSNMP As Integer
        Public VParametros As Integer
        Public VParametrosS As String

    End Structure
#End Region

#Region "Definicion de constantes para devolver los errores"
    ''' <summary>
    ''' These status codes are written to every Ok argument.
    ''' </summary>
    Public ER_GENERICO As Integer = 0
    Public OK As Integer = 1
    Public ER_PARAMETROS As Integer = 2
    Public ER_EQUIPO_DESCONECTADO As Integer = 3
    Public EQUIPO_SINCRONIZANDOSE As Integer = 4
    Public ER_VERSION As Integer = 5
#End Region

#Region "variables Y declaraciones del Amplificador"
    Private Const TIPO_RO = 1       'tipo del bloque de lectura
    Private Const TIPO_RW = 2       'tipo del bloque de lectura-escritura
    Private Const TIPO_RX = 3       'Tipo del bloque de recepcion cobranet
    Private Const TIPO_TX = 4       'Tipo del bloque de transmision cobranet
    Private Const TIPO_RXSUBMAPB1 = 5       'Tipo del bloque de submap de los canales
    Private Const TIPO_RXSUBMAPB2 = 6       'Tipo del bloque de submap de los canales
    Private Const TIPO_RXSUBMAPB3 = 7       'Tipo del bloque de submap de los canales
    Private Const TIPO_RXSUBMAPB4 = 8       'Tipo del bloque de submap de los canales
    Private Const TIPO_RXSUBMAPB5 = 9       'Tipo del bloque de submap de los canales
    Private Const TIPO_RXSUBMAPB6 = 10      'Tipo del bloque de submap de los canales
    Private Const TIPO_RXSUBMAPB7 = 11      'Tipo del bloque de submap de los canales
    Private Const TIPO_RXSUBMAPB8 = 12      'Tipo del bloque de submap de los canales
    Private Const TIPO_TXSUBMAPB1 = 13      'Tipo del bloque de submap de los canales
    Private Const TIPO_TXSUBMAPB2 = 14      'Tipo del bloque de submap de los canales
    Private Const TIPO_TXSUBMAPB3 = 15      'Tipo del bloque de submap de los canales
    Private Const TIPO_TXSUBMAPB4 = 16      'Tipo del bloque de submap de los canales

    Private Const BASE_RO = &H7A000     'Dir base del bloque de lectura
    Private Const MAX_RO = &H156        'Ultima dir del bloque de lectura
    Private Const OFFSET_RO = 3         'Desplazamiento del bloque RO
    Private Const TAM_RO = &H154        'Longitud en bytes del bloque RO

    Private Const BASE_RW = &H76000     'Dir base del bloque de lectura/escritura
    ''' <summary>
    ''' The last RW offset. The read loop and the range in calculaDirHMI both stop here.
    ''' </summary>
    Private Const MAX_RW = &H401        'Ultima dir del bloque RW
    Private Const OFFSET_RW = 0         'Desplazamiento del bloque RW
    Private Const TAM_RW = &H402        'Longitud en bytes del bloque RW


    Private Const BASE_BUNDLERX = &H40100       'Dir base de los Bundles Rx
    Private Const BUNDLERX1_ADDR = BASE_BUNDLERX    'Dir del bloque 1 de bundles Rx
    Private Const BUNDLERX2_ADDR = &H41100      'Dir del bloque 2 de bundles Rx
    Private Const BUNDLERX3_ADDR = &H42100      'Dir del bloque 3 de bundles Rx
    Private Const BUNDLERX4_ADDR = &H43100      'Dir del bloque 4 de bundles Rx
    Private Const BUNDLERX5_ADDR = &H44100      'Dir del bloque 5 de bundles Rx
    Private Const BUNDLERX6_ADDR = &H45100      'Dir del bloque 6 de bundles Rx
    Private Const BUNDLERX7_ADDR = &H46100      'Dir del bloque 7 de bundles Rx
    Private Const BUNDLERX8_ADDR = &H47100      'Dir del bloque 8 de bundles Rx
    Private Const NUM_BUNDLE = 8
    Private Const TMN_BUNDLE = 7        'Número de valores (menos 1) en cada bundle
    Private Const BASE_BUNDLETX = &H50100
    Private Const BUNDLETX1_ADDR = BASE_BUNDLETX
    Private Const BUNDLETX2_ADDR = &H51100
    Private Const BUNDLETX3_ADDR = &H52100
    Private Const BUNDLETX4_ADDR = &H53100
    Private Const NUM_CANALES_BUNDLE = 8        'Número de canales de audio en cada bundle
    Private Const TMN_CANALES_BUNDLE = 7        'Número de canales (menos 1) en cada bundle

    Private Const BASE_RXSUBMAPB1 = &H40200
    Private Const BASE_RXSUBMAPB2 = &H41200
    Private Const BASE_RXSUBMAPB3 = &H42200
    Private Const BASE_RXSUBMAPB4 = &H43200
    Private Const BASE_RXSUBMAPB5 = &H44200
    Private Const BASE_RXSUBMAPB6 = &H45200
    Private Const BASE_RXSUBMAPB7 = &H46200
    Private Const BASE_RXSUBMAPB8 = &H47200

    Private Const BASE_TXSUBMAPB1 = &H50200
    Private Const BASE_TXSUBMAPB2 = &H51200
    Private Const BASE_TXSUBMAPB3 = &H52200
    Private Const BASE_TXSUBMAPB4 = &H53200

    ''' <summary>
    ''' True while the unit counts as connected. It is set by state 1 and by any accepted reply. It
    ''' is cleared by failure states, PFinish and Dispose.
    ''' </summary>
    Private EstadoEquipo As Boolean
    'Sincronización del equipo
    Private SncRo As Boolean                    'Sincronización de la variables RO
    Private SncRw As Boolean                    'Sincronización de la variable Rw
    ' Otras variables  y declaraciones de equipo
    Public Event CierreEntradaActivo(Cierre As Integer, Activo As Boolean)

    Private StateAmpl As Boolean        'true amplificador activado, false desactivado
    'Temperaturas de las fuentes
    Private Temperatura1 As Integer             'temperatura fuentes central
    Private Ventilacion1 As Boolean             'ventilador fuentes central
    Private Temperatura2 As Integer             'temperatura modulo de expansion
    Private Ventilacion2 As Boolean             'ventilador modulo de expansion
    Private ModExpansion As Boolean             'Modulo de expansion, true existe modulo de expansion

    Private MP3 As Boolean              'Modulo mp3
    ''' <summary>
    ''' Indexed 1 to 16 by closure number. Slot 0 is unused.
    ''' </summary>
    Private Salida(NUMERO_CIERRES) As Boolean         'Indica si el contacto está configurado como salida o no
    Private Alto(NUMERO_CIERRES) As Boolean           'Indica si el contacto está configurado como alto o bajo
    Private Estado(NUMERO_CIERRES) As Boolean         'No se utiliza la manda el firm pero no se utiliza en el app ya que no tiene sentido su uso
    Private Activo(NUMERO_CIERRES) As Boolean         'Estado de activación de la entrada 1=activa 0= desactiva diferente a estado si esta seteado como salida o entrada

    Private stateAmp As Boolean         'Estado del amplificador
    Private stateMP3 As Boolean         'Estado del MP3

    Private MP3Song As Integer          'Prod
    Private MP3NFiles As Integer        'Prod
    Private SDIN As Boolean             'Prod
    Private SDPROTECT As Boolean        'Prod
    Private stateATT As Boolean         'Estado del atenuador de salida a 24v
    Private Rs485 As Boolean            'Estado de la comunicación mediante el rs485
    Private AutoMic As Boolean          'Estado de la gestión automática de micros
    Private cnfAtenuadores As Boolean   'Configuracion de atenuadores
    Private enableMicAvan As Boolean        'Habilitación de la gestión avanzada de microfonos

    ''' <summary>
    ''' The index is the closure number minus one (0 to 15). Slot 16 is only initialised.
    ''' </summary>
    Private goParamMicAvan(NUMERO_CIERRES) As tParamMicAvan   'Array con los parámetros de cada cierre que se usan para la gestión avanzada de microfonos
    Private Structure tParamMicAvan
        Public enable As Boolean
        Public entrada As Integer
        Public prioridad As Integer
        Public atenuador As Boolean
        Public cierreSalida As Integer
        Public subMap As Integer
        Public salida() As Integer
    End Structure

    ''' <summary>
    ''' Indexed by the offsets from calculaDirHMI. varRo uses 0 to 339 and varRw uses 0 to 401 hex.
    ''' </summary>
    Private varRo(TAM_RO) As Integer
    Private varRw(TAM_RW) As Integer

    ''' <summary>
    ''' Indexed by bundle number minus one. TX uses only 0 to 3.
    ''' </summary>
    Private varBundleRx(7) As Integer
    Private varBundleTx(7) As Integer

    ''' <summary>
    ''' Each submap array holds channels 1 to 8 at offsets 0 to 7 from its base address.
    ''' </summary>
    Private varRxSubMapB1(7) As Integer
    Private varRxSubMapB2(7) As Integer
    Private varRxSubMapB3(7) As Integer
    Private varRxSubMapB4(7) As Integer

    Private varRxSubMapB5(7) As Integer
    Private varRxSubMapB6(7) As Integer
    Private varRxSubMapB7(7) As Integer
    Private varRxSubMapB8(7) As Integer

    Private varTxSubMapB1(7) As Integer
    Private varTxSubMapB2(7) As Integer
    Private varTxSubMapB3(7) As Integer
    Private varTxSubMapB4(7) As Integer

#End Region

    '*************************************************************************************************
    '***************************************MODULO DE LA DALTALIX*****************************************
    '*************************************************************************************************
    'Constantes
    Public Const MAX_SALIDA = 16        'Número de salidas
    Public Const MIN_SALIDA = 1
    Public Const MIN_ENTRADA = 1
    Public Const MAX_ENTRADA = 16
    Public Const ULTIMO_CANAL_FISICO = 8     'Ultimo canal físico
    'Db
    Public Const MIN_GANANCIA = -100      'Menor valor posible de ganancia
    Public Const MAX_GANANCIA = 12        'Mayor valor posible de ganancia
    Public Const MIN_TONO = -100          'Menor valor posible en dB de tono
    Public Const MAX_TONO = 0             'Mayor valor posible en dB de tono
    Public Const MIN_TONO_MASTER = -100   'Menor valor posible en dB del tono master
    Public Const MAX_TONO_MASTER = 20     'Mayor valor posible en dB del tono master
    'Khz
    Public Const MIN_TONO_FREC = 20         'Menor frecuencia posible del tono
    Public Const MAX_TONO_FREC = 20000      'La mayor frecuencia posible del tono

    '----------------------CONSTANTES RECEPCIÓN COBRANET BUNDLE---------------------------------------
    'Indices Bundles Recepción
    Public Const RX_BUNDLE1 = 1
    Public Const RX_BUNDLE2 = 2
    Public Const RX_BUNDLE3 = 3
    Public Const RX_BUNDLE4 = 4
    Public Const RX_BUNDLE5 = 5
    Public Const RX_BUNDLE6 = 6
    Public Const RX_BUNDLE7 = 7
    Public Const RX_BUNDLE8 = 8

    Public Const MAX_RX_BUNDLE = 8
    Public Const MIN_RX_BUNDLE = 1

    'Rango de valores posibles de los canales del bundle
    Public Const MIN_VALOR_BUNDLE = 0
    Public Const MAX_VALOR_BUNDLE = &HFFFF

    'Indices Bundles Transmisión
    Public Const TX_BUNDLE1 = 1
    Public Const TX_BUNDLE2 = 2
    Public Const TX_BUNDLE3 = 3
    Public Const TX_BUNDLE4 = 4

    Public Const MAX_TX_BUNDLE = 4
    Public Const MIN_TX_BUNDLE = 1

    'Valores posibles de los canales del bundle de transmision
    Public Const MAX_VALOR_TX_SUB_CANAL = 8
    Public Const MIN_VALOR_TX_SUB_CANAL = 0

    '---------------------------------------CONSTANTES PARA LOS 16 CIERRES DE ENTRADA--------------------------
    'Indices Cierres
    Public Const CIERRE1 = 1
    Public Const CIERRE2 = 2
    Public Const CIERRE3 = 3
    Public Const CIERRE4 = 4
    Public Const CIERRE5 = 5
    Public Const CIERRE6 = 6
    Public Const CIERRE7 = 7
    Public Const CIERRE8 = 8
    Public Const CIERRE9 = 9
    Public Const CIERRE10 = 10
    Public Const CIERRE11 = 11
    Public Const CIERRE12 = 12
    Public Const CIERRE13 = 13
    Public Const CIERRE14 = 14
    Public Const CIERRE15 = 15
    Public Const CIERRE16 = 16
    Public Const NUMERO_CIERRES = 16

    '-------------------------------------CONSTANTES DETECCIÓN PETICIÓN DE CONEXION POR PARTE DEL EQUIPO---------------------------------------
    Public Const SIN_PETICION = 0
    Public Const PETICION_PALABRA = 1
    Public Const PETICION_MENSAJE = 2

    'Constantes versiones del firm
    Private Const VERSION1 = 2
    Private Const VERSION2 = 1
    Private Const VERSION3 = 0

    Private Const VERSION1_CMD_N = 2
    Private Const VERSION2_CMD_N = 3
    Private Const VERSION3_CMD_N = 0
    Private Const VERSION3_CMD_N_MIC_AVAN = 4

    'constantes para el protocolo de comunicacion
    Private Const SEPARADOR = "|"           'Caracter que separa los datos
    Private Const FIN_COMANDO = "@"         'Caracter que determina el final de una trama
    '-------------------------------------Constantes sin R T---------------------------
    Private Const COMANDO_HMI = "f"         'Todos los valores de los DSPs y las direcciones de los HMI
    Private Const COMANDO_ERR = "err:"      'Comando con el que el firm controla si existe algún error en los punteros etc
    Private Const COMANDO_IP = "a"          'Desde el action para configurar la dirección ip
    Private Const COMANDO_MAC = "d"         'Desde el action para configurar la mac, verificar si tiene @ ...
    Private Const COMANDO_SUBRED = "b"      'Desde el action para configurar la subred
    Private Const COMANDO_PUERTA_ENLACE = "c" 'Desde el action para configurar puerta de enlace
    Private Const COMANDO_FLAG_SINCRONIZACION = "j" 'Informa si se pide al equipo, y cuantos tipos de comunicaciones ya hay demandadas
    Private Const COMANDO_PETICION_SINCRONIZACION = "h" 'Traduce la demanda de sincronización que transmite el cliente
    Private Const COMANDO_PRESET = "g"      'Descarga el preset de la memoria del equipo a los dsps
    Private Const COMANDO_MONITOR = "m"
    Private Const COMANDO_CIERRE = "o"      'Funciones relacionadas con los 16 cierres del equipo
    Private Const COMANDO_CONFIG_CIERRE = "p" 'Para la configuración de cada uno de los cierres
    Private Const COMANDO_AMP = "q"         'Para la configuración del estado del amplificador
    Private Const COMANDO_RESET = "r"       'Para realizar un reset
    Private Const COMANDO_MP3 = "s"         'Para el control del estado y funcionamiento del modulo MP3
    Private Const COMANDO_ATENUADOR = "t"   'Para la configuracion del estado de los atenuadores 24
    '-------------------------------------Comando de configuración de micros-------------
    Private Const COMANDO_SET_MIC = "n"
    Private Const COMANDO_SET_ATEN = "x"
    Private Const COMANDO_SET_MIC_AVAN = "z"
    Private Const COMANDO_UART1 = "i"
    Private Const COMANDO_SET_PARAM_MIC_AVAN = "y"

    'Constantes de programación
    '------------------------------------Constante de uso para la función de programación----------------------
    Public Const P_INICIALIZACION = 0
    Public Const P_START = 1
    Public Const P_FINISH = 2
    Public Const P_DSPACTIVO = 3
    Public Const P_SETBUNDLEENTRADA = 4
    Public Const P_SETBUNDLESALIDA = 5
    Public Const P_GETBUNDLEENTRADA = 6
    Public Const P_GETBUNDLESALIDA = 7
    Public Const P_GETCLIPCFE = 8
    Public Const P_GETGANANCIACFE = 9
    Public Const P_SETGANANCIACFE = 10
    Public Const P_GETCLIPCFS = 11
    Public Const P_GETGANANCIACFS = 12
    Public Const P_SETGANANCIACFS = 13
    Public Const P_SETSALIDAFISICA = 14
    Public Const P_GETSALIDAFISICA = 15
    Public Const P_SETSALIDACOBRANET = 16
    Public Const P_GETSALIDACOBRANET = 17
    Public Const P_SETTONO = 18
    Public Const P_GETTONO = 19
    Public Const P_GETTXSUBMAP = 20
    Public Const P_SETTXSUBMAP = 21
    Public Const P_GETRXSUBMAP = 22
    Public Const P_SETRXSUBMAP = 23
    Public Const P_GETPRESENCIACE = 24
    Public Const P_GETVUMETROCE = 25
    Public Const P_GETPRESENCIACS = 26
    Public Const P_GETVUMETROCS = 27
    Public Const P_SETSALIDA = 28
    Public Const P_GETSALIDA = 29
    Public Const P_SETGANANCIAIFS = 30
    '----------------------------Códigos para los comandos SIN R T-----------------------------------
    Private Const P_ADDRESS_IP = 31
    Private Const P_SUBRED = 32
    Private Const P_ADDRES_MAC = 33
    Private Const P_PUERTA_ENLACE = 34

    '----------------------------CÓDIGOS PARA COMANDOS CON R y T--------------------------------
    Private Const P_GET_DATO_HMI = 35
    Private Const P_SET_DATO_HMI = 36
    Private Const P_SET_PRESET = 37         'Función para acceder a los preset
    Private Const P_SET_AMPLIFICADOR = 38   'Funcion para el control del estado del amplificador
    Private Const P_SET_CIERRE = 39         'Función para ajustar las 16 salidas
    Private Const P_SET_CONFIG_CIERRE = 40  'Funcion que permite configurar cada cierre
    Private Const P_SET_ATENUADOR = 41      'Funcion que permite configurar los atenuadores de 24v
    Private Const P_SET_RESET = 42
    Private Const P_SET_MP3 = 43            'Funcion con la que se gestiona el MP3
    Private Const P_SET_TONO_MASTER = 44
    Private Const P_GET_TONO_MASTER = 45
    Private Const P_SET_TONO_FREC = 46      'Funciones que generan los Tonos
    Private Const P_GET_TONO_FREC = 47

    'FUNCIONES PARA LOS LIMITADORES Y COMPRESORES
    Private Const P_GET_COMPRESOR_THRESHOLD = 48
    Private Const P_GET_COMPRESOR_RATIO = 49
    Private Const P_GET_COMPRESOR_ATTACK = 50
    Private Const P_GET_COMPRESOR_RELEASE = 51
    Private Const P_GET_COMPRESOR_SOFTKNEE = 52
    Private Const P_GET_COMPRESOR_BYPASS = 53
    Private Const P_GET_LIMITADOR_THRESHOLD = 54
    Private Const P_GET_LIMITADOR_RATIO = 55
    Private Const P_GET_LIMITADOR_ATTACK = 56
    Private Const P_GET_LIMITADOR_RELEASE = 57
    Private Const P_GET_LIMITADOR_SOFTKNEE = 58
    Private Const P_GET_LIMITADOR_BYPASS = 59
    '--------------------------------------------------------------------------------------------
    Private Const P_SET_MIC = 60
    Private Const P_SET_UART1 = 61 'Gestión de la comunicación rs485
    Private Const P_SET_ATEN = 62    'Gestion de los atenuadores 24v
    Private Const P_SET_ENABLE_MIC_AVAN = 63    'Habilitación de la gestión avanzada de microfonos
    Private Const P_SET_PARAM_MIC_AVAN = 64     'configuración de parámetros del micro
    Private Const P_GET_PARAM_MIC_AVAN = 65
    '--------------------------------DECLARACIÓN DE VARIABLES GLOBALES------------------------------

    Private WithEvents daltalix As clsProtocoloComunicacion
    '****************SUBRUTINAS, Funciones y procedimientos GENERALES***************************
    ' SUBRUTINAS RELACIONADAS CON LA COMUNICACIÓN INICIALIAL Y DESCONEXIÓN DEL EQUIPO

    Public Sub New()
        InicializaVariables()
        inicializaParamMicAvan()
    End Sub

    Public Sub Dispose()
        On Error Resume Next
        daltalix.dispose()
        EstadoEquipo = False
    End Sub

#Region "Metodos de Ayuda para obtener ip y puerto de comunicaciones"

    Public Property DireccionIpEquipo() As String
        Get
            Return daltalix.DireccionIP
        End Get
        Set(ByVal value As String)
            daltalix.DireccionIP = value
        End Set
    End Property

    Public Property Puerto() As String
        Get
            Return daltalix.Puerto
        End Get
        Set(ByVal value As String)
            daltalix.Puerto = value
        End Set
    End Property

    Public Property TiempoDesconexionDelEquipo() As Integer
        Get
            Return daltalix.TiempoDesconexionEquipo
        End Get
        Set(ByVal value As Integer)
            daltalix.TiempoDesconexionEquipo = value
        End Set
    End Property
#End Region

#Region "Funciones Nuevas 2.0.4.5"
    Public Sub PStart(ByVal dir_ip As String, ByVal puerto As String)
        On Error Resume Next
        Dim ComandoInicial As Protocolo_De_Comunicaciones.clsProtocoloComunicacion.tValidezEquipo
        Dim intEstado As Integer
        ComandoInicial = New clsProtocoloComunicacion.tValidezEquipo
        intEstado = daltalix.EstadoConexionEquipo
        ' Does nothing unless the link is SIN_CONEXION. The full register read is queued before
        ' Conectar is called.
        If intEstado = clsProtocoloComunicacion.SIN_CONEXION Then
            daltalix.DireccionIP = dir_ip
            daltalix.Puerto = puerto
            ' The probe command and the reply it expects are handed to the protocol object before
            ' connecting.
            ComandoInicial.Comando = "e@"
            ComandoInicial.Respuesta = "eFirmware DALTALIX80s02 v1.0.2@"
            ComandoInicial.PrincipioRespuesta = 1
            ComandoInicial.FinalRespuesta = 18
            daltalix.configComandoConexion(ComandoInicial)
            InicializaVariablesHmiComunicaciones()
            daltalix.Conectar()
        End If
    End Sub

    Public Sub PFinish()
        On Error Resume Next
        Dim estado As Integer
        estado = daltalix.EstadoConexionEquipo
        ' Acts in every state except SIN_CONEXION. With SncRo and SncRw cleared, DiTipoDeError
        ' reports EQUIPO_SINCRONIZANDOSE after the next connection until the dump completes.
        If Not estado = clsProtocoloComunicacion.SIN_CONEXION Then
            daltalix.Desconectar()
            EstadoEquipo = False
            SncRo = False
            SncRw = False
        End If
    End Sub

    Public Sub Close()
        On Error Resume Next
        daltalix.dispose()
    End Sub

    Public Function FbDSPActivo(ByRef Estado As Integer) As Boolean
        'Estado puede ser:
        'ER_EQUIPO_DESCONECTADO, OK, EQUIPO_SINCRONIZANDOSE
        On Error Resume Next
        ' Returns only the connection flag. Estado tells apart a synchronised unit from one still
        ' synchronising.
        FbDSPActivo = EstadoEquipo
        If EstadoEquipo Then
            If SncRo And SncRw Then
                Estado = OK
            Else
                Estado = EQUIPO_SINCRONIZANDOSE
            End If
        Else
            Estado = ER_EQUIPO_DESCONECTADO
        End If
    End Function

    Public Sub PGetSalida(ByVal Salida As Integer, ByRef Ok As Integer, ByRef Entrada As Integer)
        'Permite consultar qué salida está seleccionada para la entrada que nos han pasado como parámetro.
        'Ok indica si el valor devuelto es correcto
        'Entrada representa el canal de entrada al que está asociado a la salida concreta.
        On Error Resume Next
        Dim Resultado As Boolean
        Entrada = 0
        Resultado = EjecutaProcedimientoGet(P_GETSALIDA, Salida, MIN_SALIDA, MAX_SALIDA, Entrada)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetGananciaCFE(ByVal Entrada As Integer, ByRef ok As Integer, ByRef Ganancia As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Ganancia = 0
        Resultado = EjecutaProcedimientoGet(P_GETGANANCIACFE, Entrada, MIN_ENTRADA, ULTIMO_CANAL_FISICO, Ganancia)
        ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetGananciaCFS(ByVal Salida As Integer, ByRef Ok As Integer, ByRef Ganancia As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Ganancia = 0
        Resultado = EjecutaProcedimientoGet(P_GETGANANCIACFS, Salida, MIN_SALIDA, ULTIMO_CANAL_FISICO, Ganancia)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetBundleEntrada(ByVal Bundle As Integer, ByRef Ok As Integer, ByRef Dato As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Dato = 0
        Resultado = EjecutaProcedimientoGet(P_GETBUNDLEENTRADA, Bundle, MIN_RX_BUNDLE, MAX_RX_BUNDLE, Dato)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetBundleSalida(ByVal Bundle As Integer, ByRef Ok As Integer, ByRef Dato As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Dato = 0
        Resultado = EjecutaProcedimientoGet(P_GETBUNDLESALIDA, Bundle, MIN_TX_BUNDLE, MAX_TX_BUNDLE, Dato)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetTxSubMap(ByVal Bundle As Integer, ByVal Canal As Integer, ByRef Ok As Integer, ByRef Dato As Integer)
        'Esta subrutina proporciona el estado que tiene un canal de salida 
        'Se pasa el canal que se quiere ver en términos lógicos, es decir del 1 al 8

        On Error Resume Next
        Dim Resultado As Boolean
        Dato = 0
        Resultado = EjecutaProcedimientoSetSubCanal(P_GETTXSUBMAP, Bundle, Canal, Dato)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetRxSubMap(ByVal Bundle As Integer, ByVal Canal As Integer, ByRef Ok As Integer, ByRef Dato As Integer)
        'Dato=1 el canal esta asignado
        'Dato=0 el canal no esta asignado
        'Se pasa el canal que se quiere ver en términos lógicos, es decir del 1 al 8
        On Error Resume Next
        Dim Resultado As Boolean
        Dato = 0
        Resultado = EjecutaProcedimientoSetSubCanal(P_GETRXSUBMAP, Bundle, Canal, Dato)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetVumetroCE(ByVal Entrada As Integer, ByRef Ok As Integer, ByRef Valor As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GETVUMETROCE, Entrada, MIN_ENTRADA, MAX_ENTRADA, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetVumetroCS(ByVal Salida As Integer, ByRef Ok As Integer, ByRef Valor As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GETVUMETROCS, Salida, MIN_SALIDA, MAX_ENTRADA, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetTono(ByVal Salida As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GETTONO, Salida, MIN_SALIDA, MAX_SALIDA, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetTonoMaster(ByRef Valor As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_TONO_MASTER, 0, 0, 0, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetTonoFrec(ByRef Valor As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_TONO_FREC, 0, 0, 0, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetCompresorThreshold(ByVal Entrada As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el valor del threshold (a lo que el compresor responde)
        'disponible en "valor" como número entero. Para transformar en dB se utiliza el resultado como índice
        'de un vector que devolverá el valor correspondiente.
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        ' MAX_ENTRADA \ 2 is 8, so compressors cover inputs 1 to 8. Limiters likewise cover
        ' outputs 1 to 8.
        Resultado = EjecutaProcedimientoGet(P_GET_COMPRESOR_THRESHOLD, Entrada, MIN_ENTRADA, MAX_ENTRADA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetCompresorRatio(ByVal Entrada As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el valor del Ratio entrada salida
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_COMPRESOR_RATIO, Entrada, MIN_ENTRADA, MAX_ENTRADA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetCompresorAttack(ByVal Entrada As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_COMPRESOR_ATTACK, Entrada, MIN_ENTRADA, MAX_ENTRADA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetCompresorRelease(ByVal Entrada As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el valor del release asignado al compresor
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_COMPRESOR_RELEASE, Entrada, MIN_ENTRADA, MAX_ENTRADA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetCompresorSoftknee(ByVal Entrada As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el valor del softknee asignado al compresor
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_COMPRESOR_SOFTKNEE, Entrada, MIN_ENTRADA, MAX_ENTRADA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetCompresorBypass(ByVal Entrada As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el estado del bypass
        'Es equivalente a 1 si está activado, y 0 si no
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_COMPRESOR_BYPASS, Entrada, MIN_ENTRADA, MAX_ENTRADA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetLimitadorThreshold(ByVal Salida As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el valor del threshold (a lo que el limitador responde)
        'disponible en "valor" como número entero. Para transformar en dB se utiliza el resultado como índice
        'de un vector que devolverá el valor correspondiente.
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_LIMITADOR_THRESHOLD, Salida, MIN_SALIDA, MAX_SALIDA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetLimitadorRatio(ByVal Salida As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el ratio que tiene contralado el limitador
        'Es necesario transformarlo en dB en la capa de aplicación
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_LIMITADOR_RATIO, Salida, MIN_SALIDA, MAX_SALIDA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetLimitadorAttack(ByVal Salida As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el tiempo de ataque
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_LIMITADOR_ATTACK, Salida, MIN_SALIDA, MAX_SALIDA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetLimitadorRelease(ByVal Salida As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el tiempo de release
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_LIMITADOR_RELEASE, Salida, MIN_SALIDA, MAX_SALIDA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetLimitadorSoftknee(ByVal Salida As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el valor del softknee asignado al Limitador
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_LIMITADOR_SOFTKNEE, Salida, MIN_SALIDA, MAX_SALIDA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetLimitadorBypass(ByVal Salida As Integer, ByRef Valor As Integer, ByRef Ok As Integer)
        'Esta subrutina proporciona el estado del bypass del limitador
        'Es equivalente a 1 si está activado, y 0 si no
        On Error Resume Next
        Dim Resultado As Boolean
        Valor = 0
        Resultado = EjecutaProcedimientoGet(P_GET_LIMITADOR_BYPASS, Salida, MIN_SALIDA, MAX_SALIDA \ 2, Valor)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetGananciaCFE(ByVal Entrada As Integer, ByVal Ganancia As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSet(P_SETGANANCIACFE, Entrada, MIN_ENTRADA, ULTIMO_CANAL_FISICO, Ganancia, MIN_GANANCIA, MAX_GANANCIA)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetGananciaCFS(ByVal Salida As Integer, ByVal Ganancia As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSet(P_SETGANANCIACFS, Salida, MIN_SALIDA, ULTIMO_CANAL_FISICO, Ganancia, MIN_GANANCIA, MAX_GANANCIA)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetBundleEntrada(ByVal BundleEntrada As Integer, ByVal vBundle As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSet(P_SETBUNDLEENTRADA, BundleEntrada, MIN_RX_BUNDLE, MAX_RX_BUNDLE, vBundle, MIN_VALOR_BUNDLE, MAX_VALOR_BUNDLE)
        Ok = DiTipoDeError(Resultado)

    End Sub

    Public Sub PSetBundleSalida(ByVal BundleSalida As Integer, ByVal vBundle As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSet(P_SETBUNDLESALIDA, BundleSalida, MIN_TX_BUNDLE, MAX_TX_BUNDLE, vBundle, MIN_VALOR_BUNDLE, MAX_VALOR_BUNDLE)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetSalida(ByVal Salida As Integer, ByVal Entrada As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        ' The input value sent for an output may range from 0 to 22.
        Resultado = EjecutaProcedimientoSet(P_SETSALIDA, Salida, MIN_SALIDA, MAX_SALIDA, Entrada, 0, 22)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetTxSubMap(ByVal Bundle As Integer, ByVal Canal As Integer, ByVal Vcanal As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSetSubCanal(P_SETTXSUBMAP, Bundle, Canal, Vcanal, MIN_VALOR_TX_SUB_CANAL, MAX_VALOR_TX_SUB_CANAL)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetRxSubMap(ByVal Bundle As Integer, ByVal Canal As Integer, ByVal Vcanal As Integer, ByRef Ok As Integer)
        'Vbundle es el valor que se le va a asignar al canal que se quiere seleccionar de la entrada que se quiere insertar
        On Error Resume Next
        Dim Resultado As Boolean
        ' RX submap values run from 0 to 40. TX submap values run from 0 to 8.
        Resultado = EjecutaProcedimientoSetSubCanal(P_SETRXSUBMAP, Bundle, Canal, Vcanal, MIN_VALOR_RX_SUB_CANAL, MAX_VALOR_RX_SUB_CANAL)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetTono(ByVal Salida As Integer, ByVal Valor As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSet(P_SETTONO, Salida, MIN_SALIDA, ULTIMO_CANAL_FISICO, Valor, MIN_TONO, MAX_TONO)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetTonoMaster(ByVal Valor As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSet(P_SET_TONO_MASTER, 0, 0, 0, Valor, MIN_TONO_MASTER, MAX_TONO_MASTER)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetTonoFrec(ByVal Valor As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSet(P_SET_TONO_FREC, 0, 0, 0, Valor, MIN_TONO_FREC, MAX_TONO_FREC)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetDatoDSP(ByVal AddressHMI As String, ByRef Dato As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Dato = 0
        Resultado = EjecutaProcedimientoGetHMI(P_GET_DATO_HMI, AddressHMI, Dato)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetDatoDSP(ByVal AddressHMI As String, ByVal Dato As Integer, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSetComandosHMI(P_SET_DATO_HMI, AddressHMI, Dato)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetPreset(ByVal Accion As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Dim String_Param As String

        ' Sends "G1@" or "G0@".
        If Accion = True Then
            String_Param = "1"
        Else
            String_Param = "0"
        End If
        Resultado = EjecutaProcedimientoSetComandos(P_SET_PRESET, String_Param)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Private Sub PSetDireccionIP(ByVal AddressIp As String, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSetComandos(P_ADDRESS_IP, AddressIp)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Private Sub PSetDireccionMac(ByVal AddressMac As String, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSetComandos(P_ADDRES_MAC, AddressMac)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Private Sub PSetPuertaEnlace(ByVal Gateway As String, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSetComandos(P_PUERTA_ENLACE, Gateway)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Private Sub PSetMascaraSubRed(ByVal MaskAddress As String, ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Resultado = EjecutaProcedimientoSetComandos(P_SUBRED, MaskAddress)
        Ok = DiTipoDeError(Resultado)
    End Sub
    Public Sub PSetAmplificador(ByVal Estado As Boolean, ByRef Ok As Integer)
        'Activa o desactiva el amplificador desde el software
        'El estado que recibe, es el estado al que debe pasar el amplificador.
        'Si Estado=false, el amplificador pasa a estar desactivado
        On Error Resume Next
        Dim sParametro As String
        Dim Resultado As Boolean
        ' Sends "Q1@" or "Q0@". PGetAmplificador reports stateAmp from the monitor reply, so a
        ' read made just after a set can still show the old state.
        If Estado = True Then sParametro = "1" Else sParametro = "0"
        Resultado = EjecutaProcedimientoSetComandos(P_SET_AMPLIFICADOR, sParametro)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetAtenuador24V(ByVal Estado As Boolean, ByRef Ok As Integer)
        'Activa o desactiva el atenuador de 24V desde el software
        On Error Resume Next
        Dim sParametro As String
        Dim Resultado As Boolean
        If Estado = True Then sParametro = "1" Else sParametro = "0"
        Resultado = EjecutaProcedimientoSetComandos(P_SET_ATENUADOR, sParametro)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PSetMP3(ByVal Play As Boolean, ByVal Pista As Integer, ByVal Looping As Boolean, ByRef Ok As Integer)
        'Activa o desactiva el equipo desde el software
        'Play indica el estado deseado.
        '       Si Play es =true, y pista es 0, se continua con la posición actual
        '       Si Play es =true, y pista no es 0, se reproduce la pista indicada 
        'Looping indica si se desea hacer un bucle de la reproducción
        'Si Estado=false, se para el MP3 

        On Error Resume Next
        Dim sParametro As String
        Dim Resultado As Boolean

        sParametro = ""
        If Play Then
            If Pista = 0 Then
                sParametro = "000000"      'Se manda este valor para continuar
                ' 000000 todo cero es continuar con la ultima pista activa
            Else
                ' Tracks 1 to 65534 are padded to five digits, followed by the loop flag. Example:
                ' track 42 with looping gives "000421". Any other nonzero track leaves sParametro
                ' empty, and the command goes out with no data.
                If (Pista > 0) And (Pista < MAX_VALOR_BUNDLE) Then
                    'LE INDICO UN NÚMERO DE PISTA
                    sParametro = Pista
                    While Len(sParametro) < 5
                        sParametro = "0" & sParametro
                    End While
                    If Looping Then
                        sParametro &= "1"
                    Else
                        sParametro &= "0"
                    End If
                End If
            End If
        Else
            'pulsado stop
            sParametro = "655350"
        End If

        Resultado = EjecutaProcedimientoSetComandos(P_SET_MP3, sParametro)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetMP3(ByRef Reproduciendo As Boolean, ByRef Pista As Integer, ByRef NumPistas As Integer, ByRef Ok As Integer)
        On Error Resume Next
        'Dice el estado del MP3, es decir, si está reproduciendo o está parado.
        If stateMP3 Then
            'Está reproduciendo
            Reproduciendo = True
        Else
            'Está parado
            Reproduciendo = False
        End If
        'Indica en qué pista está
        Pista = MP3Song
        'Indica cuántas pistas hay
        NumPistas = MP3NFiles

        Ok = DiTipoDeError(True)
    End Sub

    Public Sub PSetReset(ByRef Ok As Integer)
        On Error Resume Next
        Dim Resultado As Boolean
        Dim sParametro As String = ""
        ' Sends "R@" with no data. The unit's "R" reply closes the link through PFinish.
        Resultado = EjecutaProcedimientoSetComandos(P_SET_RESET, sParametro)
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetAmplificador(ByRef Estado As Boolean, ByRef Ok As Integer)
        'Devuelve True si el amplificador está activado
        'Si Estado=true, el amplificador está activado
        On Error Resume Next
        ' Value from the last monitor reply, not the last set.
        Estado = stateAmp
        Ok = DiTipoDeError(True)
    End Sub

    Public Sub PGetAtenuador24V(ByRef Estado As Boolean, ByRef Ok As Integer)
        'Devuelve True si el atenuador de 24V está activado
        On Error Resume Next
        Estado = stateATT
        Ok = DiTipoDeError(True)
    End Sub

    Public Sub PGetModExpansionIn(ByRef Existe As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Existe = ModExpansion
        Ok = DiTipoDeError(True)

    End Sub

    Public Sub PGetMP3In(ByRef Existe As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Existe = MP3
        Ok = DiTipoDeError(True)
    End Sub

    Public Sub PGetSDIn(ByRef Existe As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Existe = SDIN
        Ok = DiTipoDeError(True)
    End Sub
    Public Sub PGetSDProtect(ByRef Protegida As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Protegida = SDPROTECT
        Ok = DiTipoDeError(True)
    End Sub

    Public Sub PGetTemperatura(ByRef Temp1 As Integer, ByRef Vent1 As Boolean, ByRef Temp2 As Integer, _
                               ByRef Vent2 As Boolean, ByRef Ok As Integer)
        'Datos que proporciona: temperatura fuentes solitario, Estado ventilador solitario, temperatura expansion, Estado ventilador expansion.
        On Error Resume Next
        Temp1 = Temperatura1            'Proporciona el dato de temperatura
        Temp2 = Temperatura2            'proporciona el estado de la tempera de la expansión
        'True encendido, false apagado
        Vent1 = Ventilacion1            'Proporciona el estado del ventilador central
        Vent2 = Ventilacion2            'proporciona el estado del ventilador del módulo de expansión
        Ok = DiTipoDeError(True)

    End Sub

    Public Sub PGetEnableMicAvan(ByRef micAvan As Boolean, ByRef rOk As Integer)
        On Error Resume Next
        micAvan = enableMicAvan
        rOk = DiTipoDeError(True)
    End Sub

    Public Sub PSetCierre(ByVal Indice As Integer, ByVal Activar As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Dim sParametro As String = ""
        Dim Resultado As Boolean
        If Indice >= CIERRE1 And Indice <= CIERRE16 Then
            ' The index is padded to two digits, followed by the state flag. Example: closure 5 on
            ' gives "051", sent as "O051@".
            If Indice < 10 Then sParametro = "0" & CStr(Indice) Else sParametro = CStr(Indice)
            If Activar Then
                sParametro &= "1"
            Else
                sParametro &= "0"
            End If
            Resultado = EjecutaProcedimientoSetComandos(P_SET_CIERRE, sParametro)
        Else
            Resultado = False
        End If
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetCierre(ByVal Cierre As Integer, ByRef Act As Boolean, ByRef Ok As Integer)
        'Devuelve el valor del cierre que se ha pedido. INDICANDO si el que se ha pedido está seteado como entrada o salida
        'Es decir, si está seteado como salida devuelve un error porque no tendría sentido
        On Error Resume Next
        ' Reads the cached state from the last monitor reply. ER_PARAMETROS is returned without
        ' checking the connection.
        If Cierre >= CIERRE1 And Cierre <= CIERRE16 Then
            Act = Activo(Cierre)
            Ok = DiTipoDeError(True)
        Else
            Ok = ER_PARAMETROS
        End If
    End Sub

    Public Sub PSetConfigCierres(ByVal Indice As Integer, ByVal Salida As Boolean, ByVal Alto As Boolean, ByRef Ok As Integer)
        'Indice=  Es el número del cierre con el que se va a trabajar
        'Salida = Si está activada la salida=> Salida=true
        'Si es salida Esta forzada a los valores de Alto y Estado que le llegan
        'Alto = indica si la salida está activada mediante un cierre en corto o en circuito abierto
        On Error Resume Next
        Dim S1 As String = ""
        Dim Resultado As Boolean
        If Indice >= CIERRE1 And Indice <= CIERRE16 Then
            ' The index is padded to two digits, then the output flag, then the high flag.
            ' Example: closure 5 as an output, high, gives "0511", sent as "P0511@".
            If Indice < 10 Then S1 = "0" & CStr(Indice) Else S1 = CStr(Indice)
            If Salida = True Then S1 &= "1" Else S1 &= "0"
            If Alto = True Then S1 &= "1" Else S1 &= "0"
            Resultado = EjecutaProcedimientoSetComandos(P_SET_CONFIG_CIERRE, S1)
        Else
            Resultado = False
        End If
        Ok = DiTipoDeError(Resultado)
    End Sub

    Public Sub PGetConfigCierres(ByVal Indice As Integer, _
                                 ByRef Sal As Boolean, ByRef Alt As Boolean, ByRef Ok As Integer)
        'Devuelve los valores del cierre indice siempre que sea salida
        'Sal= Si está activada la salida=true
        'Alt: Indica si la salida está activada mediante un cierre en corto o en circuito abierto
        'Los valores de los parametros de entrada sal y alt vienen dados por la capa renic
        On Error Resume Next
        ' Cached from the last monitor reply. An out-of-range index gives ER_PARAMETROS whatever
        ' the connection state.
        If Indice >= CIERRE1 And Indice <= CIERRE16 Then
            Sal = Salida(Indice)
            Alt = Alto(Indice)
            Ok = DiTipoDeError(True)
        Else
            Ok = ER_PARAMETROS
        End If
    End Sub

    Public Sub PSetConfigGestionAutomaticaMicrofonos(ByVal Act As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        ' Ok stays ER_VERSION, and nothing is sent, when the firmware is older than 2.3.0.
        Ok = ER_VERSION
        If compruebaVersionSuperior2_3_0() = True Then
            Dim sParametro As String
            Dim Resultado As Boolean
            If Act = True Then
                sParametro = "1"
                ' The local flag is set before the unit answers. The "n" reply then overwrites it.
                AutoMic = True
            Else
                sParametro = "0"
                AutoMic = False
            End If
            Resultado = EjecutaProcedimientoSetComandos(P_SET_MIC, sParametro)
            Ok = DiTipoDeError(Resultado)
        End If
    End Sub

    Public Sub PGetConfigGestionAutomaticaMicrofonos(ByRef Act As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Ok = ER_VERSION
        If compruebaVersionSuperior2_3_0() = True Then
            Act = AutoMic
            Ok = DiTipoDeError(True)
        End If
    End Sub

    Public Sub PSetComunicaciones485(ByVal Act As Boolean, ByRef Ok As Integer)
        'Si Act es true => comunicaciones activadas
        'si false comunicaciones apagadas
        On Error Resume Next
        Ok = ER_VERSION
        ' This gate is firmware 2.1.0 or later.
        If compruebaVersion() = True Then
            Dim sParametro As String
            Dim Resultado As Boolean
            If Act Then
                ' "10" turns the serial link on and "00" turns it off.
                sParametro = "10"
                Rs485 = True
            Else
                sParametro = "00"
                Rs485 = False
            End If
            Resultado = EjecutaProcedimientoSetComandos(P_SET_UART1, sParametro)
            Ok = DiTipoDeError(Resultado)
        End If
    End Sub

    Public Sub PGetComunicaciones485(ByRef Act As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Ok = ER_VERSION
        If compruebaVersion() = True Then
            Act = Rs485
            Ok = DiTipoDeError(True)
        End If
    End Sub

    Public Sub PGetConfigAtenuadores(ByRef Act As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Ok = ER_VERSION
        If compruebaVersionSuperior2_3_0() = True Then
            Act = cnfAtenuadores
            Ok = DiTipoDeError(True)
        End If
    End Sub

    Public Sub PSetConfigAtenuadores(ByVal Act As Boolean, ByRef Ok As Integer)
        On Error Resume Next
        Ok = ER_VERSION
        If compruebaVersionSuperior2_3_0() = True Then
            Dim sParametro As String
            Dim Resultado As Boolean
            If Act = True Then
                sParametro = "1"
                cnfAtenuadores = True
            Else
                sParametro = "0"
                cnfAtenuadores = False
            End If
            Resultado = EjecutaProcedimientoSetComandos(P_SET_ATEN, sParametro)
            Ok = DiTipoDeError(Resultado)
        End If
    End Sub

    Public Sub PSetEnableMicAvan(ByVal enable As Boolean, ByRef rOk As Integer)
        On Error Resume Next
        rOk = ER_VERSION
        If compruebaVersionSuperior2_3_4() = True Then
            ' Sends only when the value differs from the local flag. The flag changes before the
            ' command is queued, and the next "z" reply overwrites it.
            If enable <> enableMicAvan Then
                Dim sParametro As String
                Dim resultado As Boolean
                If enable Then
                    sParametro = "1"
                Else
                    sParametro = "0"
                End If
                enableMicAvan = enable
                resultado = EjecutaProcedimientoSetComandos(P_SET_ENABLE_MIC_AVAN, sParametro)
                rOk = DiTipoDeError(resultado)
            Else
                rOk = DiTipoDeError(True)
            End If
        End If
    End Sub

    Public Sub PSetParamMicAvan(ByVal idCierre As Integer, ByVal enableC As Boolean, ByVal aten As Boolean, _
                                ByVal entr As Integer, ByVal pri As Integer, ByVal cierreS As Integer, _
                                ByVal subMapC As Integer, ByVal salidaC() As Integer, ByRef rOk As Integer)
        On Error Resume Next
        rOk = ER_VERSION
        If compruebaVersionSuperior2_3_4() = True Then
            Dim param As String
            Dim resultado As Boolean
            Dim j As Integer
            ' Field order is id, enable, input, priority, attenuator, submap, output closure, the
            ' same order parseaParamMicAvan reads. Example: closure 3, enabled, input 2, priority
            ' 1, no attenuator, submap 0, output closure 5 gives "3,1,2,1,0,0,5," followed by the
            ' 16 outputs, sent as "Y3,1,2,1,0,0,5,...@".
            param = idCierre.ToString & "," & fiBooleanToInteger(enableC).ToString & _
                                 "," & entr.ToString & "," & pri.ToString & _
                                 "," & fiBooleanToInteger(aten).ToString & "," & subMapC.ToString & _
                                 "," & cierreS.ToString & ","
            ' Commas go only between outputs. An empty salidaC leaves a trailing comma after the
            ' output closure.
            For j = 0 To salidaC.Length - 1
                If j <> salidaC.Length - 1 Then
                    param &= salidaC(j) & ","
                Else
                    param &= salidaC(j)
                End If
            Next
            resultado = EjecutaProcedimientoSetComandos(P_SET_PARAM_MIC_AVAN, param)
            rOk = DiTipoDeError(resultado)
        End If
    End Sub

    Public Sub PGetParamMicAvan(ByVal idCierre As Integer, ByRef enableC As Boolean, ByRef aten As Boolean, _
                                ByRef entr As Integer, ByRef pri As Integer, ByRef cierreS As Integer, _
                                ByRef subMapC As Integer, ByRef salidaC() As Integer, ByRef rOk As Integer)
        On Error Resume Next
        rOk = ER_VERSION
        If compruebaVersionSuperior2_3_4() = True Then
            Dim idx As Integer
            ' Closures 1 to 16 map to goParamMicAvan slots 0 to 15. Salida, Alto and Activo are
            ' indexed by the closure number itself.
            idx = idCierre - 1
            enableC = goParamMicAvan(idx).enable
            aten = goParamMicAvan(idx).atenuador
            entr = goParamMicAvan(idx).entrada
            pri = goParamMicAvan(idx).prioridad
            cierreS = goParamMicAvan(idx).cierreSalida
            subMapC = goParamMicAvan(idx).subMap
            ' salidaC must already hold at least 16 elements, because Array.Copy does not resize
            ' it.
            Array.Copy(goParamMicAvan(idx).salida, salidaC, goParamMicAvan(idx).salida.Length)
            rOk = DiTipoDeError(True)
        End If
    End Sub


#End Region

    '***********************************FUNCIONES Y PROCEDIMIENTOS INICIALES******************************************
#Region "****************Inicialización variables********************************************"
    Private Sub InicializaVariables()
        On Error Resume Next
        Dim cmdHMI As Collection
        cmdHMI = New Collection

        ' daltalix is created here, so it exists from construction. The properties, PStart and PFinish
        ' depend on it.
        daltalix = New clsProtocoloComunicacion

        EstadoEquipo = False

        InicializaDatosHMI()

        'AGREGA LOS COMANDOS PETICIÓN-RESPUESTA
        'bloque de lectura
        cmdHMI.Add(COMANDO_MONITOR & FIN_COMANDO)
        ' The ordinary polling list is: the monitor query, 16 RO reads from 7A118 to 7A154 hex in
        ' steps of 4, the monitor query again, then 16 reads from 7A04A to 7A086 in steps of 4.
        ' All 32 addresses fall inside the RO range that calculaDirHMI maps.
        cmdHMI.Add("f7A118@")
        cmdHMI.Add("f7A11C@")
        cmdHMI.Add("f7A120@")
        cmdHMI.Add("f7A124@")
        cmdHMI.Add("f7A128@")
        cmdHMI.Add("f7A12C@")
        cmdHMI.Add("f7A130@")
        cmdHMI.Add("f7A134@")
        cmdHMI.Add("f7A138@")
        cmdHMI.Add("f7A13C@")
        cmdHMI.Add("f7A140@")
        cmdHMI.Add("f7A144@")
        cmdHMI.Add("f7A148@")
        cmdHMI.Add("f7A14C@")
        cmdHMI.Add("f7A150@")
        cmdHMI.Add("f7A154@")

        cmdHMI.Add(COMANDO_MONITOR & FIN_COMANDO)
        cmdHMI.Add("f7A04A@")
        cmdHMI.Add("f7A04E@")
        cmdHMI.Add("f7A052@")
        cmdHMI.Add("f7A056@")
        cmdHMI.Add("f7A05A@")
        cmdHMI.Add("f7A05E@")
        cmdHMI.Add("f7A062@")
        cmdHMI.Add("f7A066@")
        cmdHMI.Add("f7A06A@")
        cmdHMI.Add("f7A06E@")
        cmdHMI.Add("f7A072@")
        cmdHMI.Add("f7A076@")
        cmdHMI.Add("f7A07A@")
        cmdHMI.Add("f7A07E@")
        cmdHMI.Add("f7A082@")
        cmdHMI.Add("f7A086@")
        daltalix.AgregaComando(cmdHMI)
    End Sub

    Private Sub InicializaDatosHMI()
        'inicializa los valores del HMI
        On Error Resume Next
        Dim i As Integer
        For i = 0 To TAM_RO
            varRo(i) = 0
        Next
        For i = 0 To TAM_RW
            varRw(i) = 0
        Next
        For i = 0 To TMN_BUNDLE
            varBundleRx(i) = 0
            varBundleTx(i) = 0
        Next
        For i = 0 To TMN_BUNDLE
            varRxSubMapB1(i) = 0
            varRxSubMapB2(i) = 0
            varRxSubMapB3(i) = 0
            varRxSubMapB4(i) = 0
            varRxSubMapB5(i) = 0
            varRxSubMapB6(i) = 0
            varRxSubMapB7(i) = 0
            varRxSubMapB8(i) = 0
            varTxSubMapB1(i) = 0
            varTxSubMapB2(i) = 0
            varTxSubMapB3(i) = 0
            varTxSubMapB4(i) = 0
        Next i
    End Sub

    ''' <summary>
    ''' Queues the full read on the priority queue: monitor, 8 RX bundles, 4 TX bundles, 8 channels
    ''' of each of the 8 RX submaps, 8 channels of each of the 4 TX submaps, then every RW register.
    ''' </summary>
    Private Sub InicializaVariablesHmiComunicaciones()

        Dim sTemp As String
        Dim i As Integer
        On Error Resume Next
        'Leer Bloque de Lectura
        daltalix.AgregaComandoPrio(COMANDO_MONITOR & FIN_COMANDO)

        'Lee bundles de RX (cobranet)
        daltalix.AgregaComandoPrio("f40100@")
        daltalix.AgregaComandoPrio("f41100@")
        daltalix.AgregaComandoPrio("f42100@")
        daltalix.AgregaComandoPrio("f43100@")
        daltalix.AgregaComandoPrio("f44100@")
        daltalix.AgregaComandoPrio("f45100@")
        daltalix.AgregaComandoPrio("f46100@")
        daltalix.AgregaComandoPrio("f47100@")

        'Lee bundles de Tx (cobranet)
        daltalix.AgregaComandoPrio("f50100@")
        daltalix.AgregaComandoPrio("f51100@")
        daltalix.AgregaComandoPrio("f52100@")
        daltalix.AgregaComandoPrio("f53100@")

        'Leer BLoque de Memoria
        'valores del rx
        daltalix.AgregaComandoPrio("f40200@")
        daltalix.AgregaComandoPrio("f40201@")
        daltalix.AgregaComandoPrio("f40202@")
        daltalix.AgregaComandoPrio("f40203@")
        daltalix.AgregaComandoPrio("f40204@")
        daltalix.AgregaComandoPrio("f40205@")
        daltalix.AgregaComandoPrio("f40206@")
        daltalix.AgregaComandoPrio("f40207@")

        daltalix.AgregaComandoPrio("f41200@")
        daltalix.AgregaComandoPrio("f41201@")
        daltalix.AgregaComandoPrio("f41202@")
        daltalix.AgregaComandoPrio("f41203@")
        daltalix.AgregaComandoPrio("f41204@")
        daltalix.AgregaComandoPrio("f41205@")
        daltalix.AgregaComandoPrio("f41206@")
        daltalix.AgregaComandoPrio("f41207@")

        daltalix.AgregaComandoPrio("f42200@")
        daltalix.AgregaComandoPrio("f42201@")
        daltalix.AgregaComandoPrio("f42202@")
        daltalix.AgregaComandoPrio("f42203@")
        daltalix.AgregaComandoPrio("f42204@")
        daltalix.AgregaComandoPrio("f42205@")
        daltalix.AgregaComandoPrio("f42206@")
        daltalix.AgregaComandoPrio("f42207@")

        daltalix.AgregaComandoPrio("f43200@")
        daltalix.AgregaComandoPrio("f43201@")
        daltalix.AgregaComandoPrio("f43202@")
        daltalix.AgregaComandoPrio("f43203@")
        daltalix.AgregaComandoPrio("f43204@")
        daltalix.AgregaComandoPrio("f43205@")
        daltalix.AgregaComandoPrio("f43206@")
        daltalix.AgregaComandoPrio("f43207@")

        daltalix.AgregaComandoPrio("f44200@")
        daltalix.AgregaComandoPrio("f44201@")
        daltalix.AgregaComandoPrio("f44202@")
        daltalix.AgregaComandoPrio("f44203@")
        daltalix.AgregaComandoPrio("f44204@")
        daltalix.AgregaComandoPrio("f44205@")
        daltalix.AgregaComandoPrio("f44206@")
        daltalix.AgregaComandoPrio("f44207@")

        daltalix.AgregaComandoPrio("f45200@")
        daltalix.AgregaComandoPrio("f45201@")
        daltalix.AgregaComandoPrio("f45202@")
        daltalix.AgregaComandoPrio("f45203@")
        daltalix.AgregaComandoPrio("f45204@")
        daltalix.AgregaComandoPrio("f45205@")
        daltalix.AgregaComandoPrio("f45206@")
        daltalix.AgregaComandoPrio("f45207@")

        daltalix.AgregaComandoPrio("f46200@")
        daltalix.AgregaComandoPrio("f46201@")
        daltalix.AgregaComandoPrio("f46202@")
        daltalix.AgregaComandoPrio("f46203@")
        daltalix.AgregaComandoPrio("f46204@")
        daltalix.AgregaComandoPrio("f46205@")
        daltalix.AgregaComandoPrio("f46206@")
        daltalix.AgregaComandoPrio("f46207@")

        daltalix.AgregaComandoPrio("f47200@")
        daltalix.AgregaComandoPrio("f47201@")
        daltalix.AgregaComandoPrio("f47202@")
        daltalix.AgregaComandoPrio("f47203@")
        daltalix.AgregaComandoPrio("f47204@")
        daltalix.AgregaComandoPrio("f47205@")
        daltalix.AgregaComandoPrio("f47206@")
        daltalix.AgregaComandoPrio("f47207@")

        'valores del tx
        daltalix.AgregaComandoPrio("f50200@")
        daltalix.AgregaComandoPrio("f50201@")
        daltalix.AgregaComandoPrio("f50202@")
        daltalix.AgregaComandoPrio("f50203@")
        daltalix.AgregaComandoPrio("f50204@")
        daltalix.AgregaComandoPrio("f50205@")
        daltalix.AgregaComandoPrio("f50206@")
        daltalix.AgregaComandoPrio("f50207@")

        daltalix.AgregaComandoPrio("f51200@")
        daltalix.AgregaComandoPrio("f51201@")
        daltalix.AgregaComandoPrio("f51202@")
        daltalix.AgregaComandoPrio("f51203@")
        daltalix.AgregaComandoPrio("f51204@")
        daltalix.AgregaComandoPrio("f51205@")
        daltalix.AgregaComandoPrio("f51206@")
        daltalix.AgregaComandoPrio("f51207@")

        daltalix.AgregaComandoPrio("f52200@")
        daltalix.AgregaComandoPrio("f52201@")
        daltalix.AgregaComandoPrio("f52202@")
        daltalix.AgregaComandoPrio("f52203@")
        daltalix.AgregaComandoPrio("f52204@")
        daltalix.AgregaComandoPrio("f52205@")
        daltalix.AgregaComandoPrio("f52206@")
        daltalix.AgregaComandoPrio("f52207@")

        daltalix.AgregaComandoPrio("f53200@")
        daltalix.AgregaComandoPrio("f53201@")
        daltalix.AgregaComandoPrio("f53202@")
        daltalix.AgregaComandoPrio("f53203@")
        daltalix.AgregaComandoPrio("f53204@")
        daltalix.AgregaComandoPrio("f53205@")
        daltalix.AgregaComandoPrio("f53206@")
        daltalix.AgregaComandoPrio("f53207@")

        'Leer zona lectura/escritura externo
        For i = 0 To MAX_RW
            ' This queues one read per RW register from 76000 to 76401 hex, which is 1026 reads.
            ' Example: i = &H401 gives "f76401@". This loop must stay last, because the reply for
            ' 76401 ends synchronisation in procesaComandos.
            sTemp = "f" & Hex(BASE_RW + i) & "@"
            daltalix.AgregaComandoPrio(sTemp)
        Next

    End Sub

#End Region

#Region "*******Metodos Generales*********"
    ''' <summary>
    ''' The value comes from the local copy through GestorFunciones. When disconnected,
    ''' ResultadoDato keeps whatever the caller set, and every caller sets 0 first.
    ''' </summary>
    Private Function EjecutaProcedimientoGet(ByVal Procedimiento As Integer, ByVal Ent_Sal As Integer, ByVal V_Min As Integer, ByVal V_Max As Integer, ByRef ResultadoDato As Integer) As Boolean
        On Error Resume Next
        Dim DatosSet As tParametros
        If EstadoEquipo Then
            If Ent_Sal < V_Min Or Ent_Sal > V_Max Then
                EjecutaProcedimientoGet = False
            Else
                EjecutaProcedimientoGet = True
                DatosSet.Parametros = Ent_Sal
                DatosSet.VParametrosS = ""
                Call GestorFunciones(Procedimiento, DatosSet, ResultadoDato)
            End If
        Else
            EjecutaProcedimientoGet = False
        End If
    End Function

    Private Function EjecutaProcedimientoGetHMI(ByVal Procedimiento As Integer, ByVal Address As String, ByRef ResultadoDato As Integer) As Boolean
        On Error Resume Next
        Dim DatosSet As tParametros
        If EstadoEquipo Then
            EjecutaProcedimientoGetHMI = True
            DatosSet.Parametros = DeCadenaANumero(Address, 16)
            DatosSet.VParametrosS = ""
            Call GestorFunciones(Procedimiento, DatosSet, ResultadoDato)
        Else
            EjecutaProcedimientoGetHMI = False
        End If
    End Function

    ''' <summary>
    ''' This overload serves the getters. Bundles are checked against 1 to 8 for RX and 1 to 4 for
    ''' TX, channels against 1 to 8.
    ''' </summary>
    Private Function EjecutaProcedimientoSetSubCanal(ByVal Procedimiento As Integer, ByVal Bundle As Integer, ByVal Canal As Integer, ByRef ResultadoDato As Integer) As Boolean
        On Error Resume Next
        Dim DatosSet As tParametros
        If EstadoEquipo Then
            If Bundle >= MIN_RX_BUNDLE And Bundle <= If(Procedimiento = P_GETTXSUBMAP, MAX_TX_BUNDLE, MAX_RX_BUNDLE) And _
               Canal >= 1 And Canal <= NUM_CANALES_BUNDLE Then
                EjecutaProcedimientoSetSubCanal = True
                DatosSet.Parametros = Bundle
                DatosSet.Parametros2 = Canal
                DatosSet.VParametrosS = ""
                Call GestorFunciones(Procedimiento, DatosSet, ResultadoDato)
            Else
                EjecutaProcedimientoSetSubCanal = False
            End If
        Else
            EjecutaProcedimientoSetSubCanal = False
        End If
    End Function

    ''' <summary>
    ''' Also checks the value against V_Min to V_Max. The callers pass 0 to 8 for TX and 0 to 40 for
    ''' RX.
    ''' </summary>
    Private Function EjecutaProcedimientoSetSubCanal(ByVal Procedimiento As Integer, ByVal Bundle As Integer, ByVal Canal As Integer, ByVal V_canal As Integer, ByVal V_Min As Integer, ByVal V_Max As Integer) As Boolean
        On Error Resume Next
        Dim Result As Integer
        Dim DatosSet As tParametros
        If EstadoEquipo Then
            If Bundle >= MIN_RX_BUNDLE And Bundle <= If(Procedimiento = P_SETTXSUBMAP, MAX_TX_BUNDLE, MAX_RX_BUNDLE) And _
               Canal >= 1 And Canal <= NUM_CANALES_BUNDLE Then
                If V_canal >= V_Min And V_canal <= V_Max Then
                    EjecutaProcedimientoSetSubCanal = True
                    DatosSet.Parametros = Bundle
                    DatosSet.Parametros2 = Canal
                    DatosSet.VParametros = V_canal
                    DatosSet.VParametrosS = ""
                    Call GestorFunciones(Procedimiento, DatosSet, Result)
                Else
                    EjecutaProcedimientoSetSubCanal = False
                End If
            Else
                EjecutaProcedimientoSetSubCanal = False
            End If
        Else
            EjecutaProcedimientoSetSubCanal = False
        End If
    End Function

    Private Function EjecutaProcedimientoSet(ByVal Procedimiento As Integer, ByVal Valor_Dato1 As Integer, ByVal V_Min1 As Integer, ByVal V_Max1 As Integer, ByVal Valor_Dato2 As Integer, ByVal V_Min2 As Integer, ByVal V_Max2 As Integer) As Boolean
        On Error Resume Next
        Dim Result As Integer
        Dim DatosSet As tParametros
        If EstadoEquipo Then
            If Valor_Dato1 < V_Min1 Or Valor_Dato1 > V_Max1 Or Valor_Dato2 < V_Min2 Or Valor_Dato2 > V_Max2 Then
                EjecutaProcedimientoSet = False
            Else
                EjecutaProcedimientoSet = True
                Result = 0
                DatosSet.Parametros = Valor_Dato1
                DatosSet.VParametros = Valor_Dato2
                DatosSet.VParametrosS = ""
                Call GestorFunciones(Procedimiento, DatosSet, Result)
            End If
        Else
            EjecutaProcedimientoSet = False
        End If
    End Function

    ''' <summary>
    ''' Each listed procedure passes the text through unchanged. Any other code sends an empty
    ''' payload.
    ''' </summary>
    Private Function EjecutaProcedimientoSetComandos(ByVal Procedimiento As Integer, ByVal AddresIp As String) As Boolean
        On Error Resume Next
        Dim DatosSet As tParametros
        Dim Result As Integer
        If EstadoEquipo Then
            EjecutaProcedimientoSetComandos = True
            Select Case Procedimiento
            Case P_ADDRESS_IP, P_SUBRED, P_PUERTA_ENLACE
                DatosSet.VParametrosS = AddresIp
            Case P_ADDRES_MAC
                DatosSet.VParametrosS = AddresIp
            Case P_SET_RESET
                DatosSet.VParametrosS = AddresIp
            Case P_SET_PRESET
                DatosSet.VParametrosS = AddresIp
            Case P_SET_AMPLIFICADOR
                DatosSet.VParametrosS = AddresIp
            Case P_SET_ATENUADOR
                DatosSet.VParametrosS = AddresIp
            Case P_SET_MP3
                DatosSet.VParametrosS = AddresIp
            Case P_SET_CIERRE
                DatosSet.VParametrosS = AddresIp
            Case P_SET_CONFIG_CIERRE
                DatosSet.VParametrosS = AddresIp
            Case P_SET_UART1
                DatosSet.VParametrosS = AddresIp
            Case P_SET_ATEN
                DatosSet.VParametrosS = AddresIp
            Case P_SET_MIC
                DatosSet.VParametrosS = AddresIp
            Case P_SET_ENABLE_MIC_AVAN
                DatosSet.VParametrosS = AddresIp
            Case P_SET_PARAM_MIC_AVAN
                DatosSet.VParametrosS = AddresIp
            Case Else
                DatosSet.VParametrosS = ""
            End Select
            Call GestorFunciones(Procedimiento, DatosSet, Result)
        Else
            EjecutaProcedimientoSetComandos = False
        End If
    End Function

    Private Function EjecutaProcedimientoSetComandosHMI(ByVal Procedimiento As Integer, ByVal AddressHMI As String, ByVal Dato As Integer)
        On Error Resume Next
        Dim DatosSet As tParametros
        Dim Result As Integer

        If EstadoEquipo Then
            EjecutaProcedimientoSetComandosHMI = True
            ' The text payload is "addr|dato". Example: "7A118|25" goes out as "F7A118|25@"
            ' through EmpaquetaComando.
            DatosSet.VParametrosS = AddressHMI & SEPARADOR & CStr(Dato)
            DatosSet.ParametrosSNMP = Dato
            DatosSet.Parametros = DeCadenaANumero(AddressHMI, 16)
            Call GestorFunciones(Procedimiento, DatosSet, Result)
        Else
            EjecutaProcedimientoSetComandosHMI = False
        End If
    End Function
#End Region

#Region "Comandos gestor"
    ''' <summary>
    ''' Get cases read the local register copy and never the unit. Set cases convert the value to
    ''' device units and queue an "F" write only when it differs from the cache. dato is passed
    ''' ByVal, so changes to it stay here. Cases with empty bodies return 0.
    ''' </summary>
    Private Sub GestorFunciones(ByVal Proc As Integer, ByVal dato As tParametros, ByRef ResultadoDato As Integer)
        On Error Resume Next
        Dim RespuestaR As Double 'Utilizada para recoger datos de la tarjeta,
        Dim RespuestaS As String
        Dim DatoInteger As Integer
        Dim Resultado As Integer

        Select Case Proc
        Case P_START, P_FINISH, P_DSPACTIVO
        Case P_SETSALIDA
            DatoInteger = CInt(DeCadenaANumero(OID_Router(dato.Parametros), 16))
            dato.ParametrosSNMP = dato.VParametros
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, OID_Router(dato.Parametros))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GETSALIDA
            DatoInteger = CInt(DeCadenaANumero(OID_Router(dato.Parametros), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(RespuestaR)
        Case P_SETBUNDLEENTRADA
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_rxBundle(dato.Parametros), 16))
            dato.ParametrosSNMP = dato.VParametros
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_rxBundle(dato.Parametros))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If

        Case P_SETBUNDLESALIDA
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_txBundle(dato.Parametros), 16))
            dato.ParametrosSNMP = dato.VParametros
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_txBundle(dato.Parametros))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GETBUNDLEENTRADA
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_rxBundle(dato.Parametros), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(RespuestaR)
        Case P_GETBUNDLESALIDA
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_txBundle(dato.Parametros), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(RespuestaR)
        Case P_GETCLIPCFE
        Case P_GETGANANCIACFE
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_GananciaE(dato.Parametros), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(adB2(RespuestaR))
        Case P_SETGANANCIACFE
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_GananciaE(dato.Parametros), 16))
            ' aPV converts the dB value to the device value before it is compared with the cache.
            ' The getters convert back with adB2.
            dato.ParametrosSNMP = CInt(aPV(dato.VParametros))
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_GananciaE(dato.Parametros))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GETCLIPCFS
        Case P_GETGANANCIACFS
            ' Devuelve la ganancia de la salida analogica se la nomina como cfs porque tiene 1 sola salida
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_GananciaS(dato.Parametros), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(adB2(RespuestaR))
        Case P_SETGANANCIACFS
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_GananciaS(dato.Parametros), 16))
            dato.ParametrosSNMP = CInt(aPV(dato.VParametros))
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_GananciaS(dato.Parametros))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_SETGANANCIAIFS
        Case P_GETSALIDAFISICA
        Case P_SETSALIDAFISICA
        Case P_GETPRESENCIACE
        Case P_GETPRESENCIACS
        Case P_SETSALIDACOBRANET
        Case P_GETSALIDACOBRANET
        Case P_SETTONO
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_Tono_Gain(dato.Parametros, 2), 16))
            dato.ParametrosSNMP = CInt(aLevelTonoPuntoFijo(dato.VParametros))
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_Tono_Gain(dato.Parametros, 2))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GETTONO
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_Tono_Gain(dato.Parametros, 2), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(aLevelTonoMaster(RespuestaR))

        Case P_GETTXSUBMAP
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_txSubMap(dato.Parametros, dato.Parametros2), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(RespuestaR)
        Case P_SETTXSUBMAP
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_txSubMap(dato.Parametros, dato.Parametros2), 16))
            dato.ParametrosSNMP = dato.VParametros
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_txSubMap(dato.Parametros, dato.Parametros2))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GETRXSUBMAP
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_rxSubMap(dato.Parametros, dato.Parametros2), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(RespuestaR)
        Case P_SETRXSUBMAP
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_rxSubMap(dato.Parametros, dato.Parametros2), 16))
            dato.ParametrosSNMP = dato.VParametros
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_rxSubMap(dato.Parametros, dato.Parametros2))
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GETVUMETROCE
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_VolumenE(dato.Parametros), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(adB3(RespuestaR))
            ' Meter readings below -35 are clamped to -35.
            If Resultado < -35 Then Resultado = -35

        Case P_GETVUMETROCS
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_VolumenS(dato.Parametros), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(adB3(RespuestaR))
            If Resultado < -35 Then Resultado = -35
        Case P_ADDRESS_IP, P_ADDRES_MAC, P_SUBRED, P_PUERTA_ENLACE, _
             P_SET_RESET, P_SET_PRESET, P_SET_AMPLIFICADOR, P_SET_ATENUADOR, P_SET_MP3, P_SET_CIERRE, P_SET_CONFIG_CIERRE, _
             P_SET_UART1, P_SET_ATEN, P_SET_MIC, P_SET_ENABLE_MIC_AVAN, P_SET_PARAM_MIC_AVAN
            RespuestaS = EmpaquetaComando(Proc, dato.VParametrosS)
            daltalix.AgregaComandoPrio(RespuestaS)

        Case P_GET_DATO_HMI
            ' Parametros already holds the address decoded from hex by EjecutaProcedimientoGetHMI.
            Resultado = DevuelveDatosHMI(dato.Parametros)
        Case P_SET_DATO_HMI
            DatoInteger = dato.Parametros
            ' ParametrosSNMP holds the raw value stored by EjecutaProcedimientoSetComandosHMI. It
            ' is used only for the cache comparison.
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComando(Proc, dato.VParametrosS)
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_SET_TONO_MASTER
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_GananciaTono(), 16))
            dato.ParametrosSNMP = aLevelTonoMasterPuntoFijo(dato.VParametros)
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_GananciaTono())
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GET_TONO_MASTER
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_GananciaTono(), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(aLevelTonoMaster(RespuestaR))
            '********** funciones de frecuencia y potencia de los tonos**************
        Case P_SET_TONO_FREC
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_FrecuenciaTono(), 16))
            dato.ParametrosSNMP = CInt(aFreqTonoPuntoFijo(dato.VParametros))
            If compruebaDatoAEnviar(dato.ParametrosSNMP, DatoInteger) = True Then
                RespuestaS = EmpaquetaComandoHMI(dato.ParametrosSNMP, mdlVarCobraNet.OID_FrecuenciaTono())
                daltalix.AgregaComandoPrio(RespuestaS)
            End If
        Case P_GET_TONO_FREC
            DatoInteger = CInt(DeCadenaANumero(mdlVarCobraNet.OID_FrecuenciaTono(), 16))
            RespuestaR = DevuelveDatosHMI(DatoInteger)
            Resultado = CInt(aFreqTono(RespuestaR))
            '********** compresores y limitadores: el valor del equipo, sin convertir**************
        Case P_GET_COMPRESOR_THRESHOLD
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Compressor_ThresHold(dato.Parametros), 16)))
        Case P_GET_COMPRESOR_RATIO
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Compressor_Ratio(dato.Parametros), 16)))
        Case P_GET_COMPRESOR_ATTACK
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Compressor_Attack(dato.Parametros), 16)))
        Case P_GET_COMPRESOR_RELEASE
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Compressor_Release(dato.Parametros), 16)))
        Case P_GET_COMPRESOR_SOFTKNEE
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Compressor_SoftKnee(dato.Parametros), 16)))
        Case P_GET_COMPRESOR_BYPASS
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Compressor_Bypass(dato.Parametros), 16)))
        Case P_GET_LIMITADOR_THRESHOLD
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Limiter_ThresHold(dato.Parametros), 16)))
        Case P_GET_LIMITADOR_RATIO
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Limiter_Ratio(dato.Parametros), 16)))
        Case P_GET_LIMITADOR_ATTACK
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Limiter_Attack(dato.Parametros), 16)))
        Case P_GET_LIMITADOR_RELEASE
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Limiter_Release(dato.Parametros), 16)))
        Case P_GET_LIMITADOR_SOFTKNEE
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Limiter_SoftKnee(dato.Parametros), 16)))
        Case P_GET_LIMITADOR_BYPASS
            Resultado = DevuelveDatosHMI(CInt(DeCadenaANumero(mdlVarCobraNet.OID_Limiter_Bypass(dato.Parametros), 16)))
        Case Else
            Resultado = 0
        End Select

        ResultadoDato = Resultado
    End Sub

#End Region

#Region "FUNCIONES Y PROCEDIMIENTOS PROCESAMIENTO COMANDOS-----------------------------------------"
    Private Sub procesaComandos(ByVal Cmd As String, ByVal Respuesta As String)
        On Error Resume Next
        Dim DatoString As String
        Dim CadRespuesta As String
        Dim Dato As Integer
        Dim Direccion As Integer

        'Peticionar palabra y respuesta mensaje
        While Respuesta <> ""
            Dim Pos As Integer
            Dim PosFin As Integer
            Pos = InStr(Respuesta, FIN_COMANDO)
            If Pos > 1 Then
                CadRespuesta = Mid(Respuesta, 1, Pos)
                Respuesta = Mid(Respuesta, Pos + 1)
            Else
                Exit While
            End If
            ' Frames that start with "err:" are skipped with no action.
            If Mid(CadRespuesta, 1, Len(COMANDO_ERR)) = COMANDO_ERR Then
            Else
                'En esta zona se administra el envio de comandos correctos hacia el dsp
                Select Case Mid(CadRespuesta, 1, 1)
                Case COMANDO_HMI, COMANDO_HMI.ToUpper
                    'Comando hmi
                    Pos = InStr(CadRespuesta, SEPARADOR)
                    ' Example: "f7A118|25@" gives the address 7A118 hex = 499992 and the value 25.
                    DatoString = Mid(CadRespuesta, 2, Pos - 2)
                    Direccion = CInt(DeCadenaANumero(DatoString, 16))
                    PosFin = InStr(CadRespuesta, FIN_COMANDO)
                    DatoString = Mid(CadRespuesta, Pos + 1, PosFin - Pos - 1)
                    Dato = CInt(DatoString)
                    ' Replies with a lower-case "f" are always cached. Replies with an upper-case
                    ' "F", the form EmpaquetaComandoHMI sends, are cached only until both blocks
                    ' are synchronised. After that, compruebaDatoAEnviar has already written the
                    ' requested value into the cache. The comparison with COMANDO_HMI is
                    ' case-sensitive under the default binary compare.
                    If SncRo = False Or SncRw = False Or _
                        Mid(CadRespuesta, 1, 1) = COMANDO_HMI Then
                        GuardaDatosHMI(Direccion, Dato)
                    End If
                    ' 76401 hex is BASE_RW + MAX_RW. That is the last register read queued by
                    ' InicializaVariablesHmiComunicaciones. Its reply is taken as the end of the
                    ' initial dump and marks both blocks as synchronised, so any read queued after
                    ' the RW loop arrives after synchronisation has already been declared.
                    If InStr(CadRespuesta, "f76401", CompareMethod.Text) <> 0 Then
                        SncRw = True
                        SncRo = True
                    End If
                Case COMANDO_IP, COMANDO_IP.ToUpper
                    'se comprueba que el comando escritura de la ip fué recibido correcto.
                Case COMANDO_MAC, COMANDO_MAC.ToUpper
                    'comprueba el correcto funcionamiento
                Case COMANDO_PUERTA_ENLACE, COMANDO_PUERTA_ENLACE.ToUpper

                Case COMANDO_SUBRED, COMANDO_SUBRED.ToUpper
                    'está sin implementar en el firem
                Case COMANDO_FLAG_SINCRONIZACION
                    ProcesaComandoFlagSincronizacion(CadRespuesta)

                ' Replies "H1" and "H2" mark the RW and RO blocks as synchronised. They answer the
                ' H1@ and H2@ requests queued by ProcesaComandoFlagSincronizacion.
                Case COMANDO_PETICION_SINCRONIZACION.ToUpper
                    If (Mid(CadRespuesta, 2, 1) = "1") Then
                        SncRw = True
                    ElseIf (Mid(CadRespuesta, 2, 1) = "2") Then
                        SncRo = True
                    End If

                ' A reset reply goes through PFinish, which clears the connection and both
                ' synchronisation flags.
                Case COMANDO_RESET.ToUpper
                    Me.PFinish()
                Case COMANDO_MONITOR
                    ProcesComandoMonitor(Mid(CadRespuesta, 2))
                Case COMANDO_UART1, COMANDO_UART1.ToUpper
                ' For the n, x and z replies, only the exact forms "n1@", "x1@" and "z1@" turn the
                ' local flag on. Any other reply turns it off and overwrites whatever the setter
                ' stored.
                Case COMANDO_SET_MIC
                    If CadRespuesta = "n1@" Then
                        AutoMic = True
                    Else
                        AutoMic = False
                    End If
                Case COMANDO_SET_ATEN
                    If CadRespuesta = "x1@" Then
                        cnfAtenuadores = True
                    Else
                        cnfAtenuadores = False
                    End If
                Case COMANDO_SET_MIC_AVAN
                    If CadRespuesta = "z1@" Then
                        enableMicAvan = True
                    Else
                        enableMicAvan = False
                    End If
                Case COMANDO_SET_PARAM_MIC_AVAN
                    ' The reply carries one closure's advanced microphone parameters.
                    parseaParamMicAvan(CadRespuesta)
                Case Else

                End Select
            End If
        End While
    End Sub

    ''' <summary>
    ''' Stores the value in the block copy chosen by calculaDirHMI. An address outside every block
    ''' stores nothing.
    ''' </summary>
    Private Sub GuardaDatosHMI(ByVal Direccion As Integer, ByVal Param As Integer)
        On Error Resume Next
        Dim Pos As Integer
        Dim tipo As Integer
        'Recibir Respuesta
        Pos = calculaDirHMI(Direccion, tipo)
        Select Case tipo
        Case TIPO_RO
            varRo(Pos) = Param
        Case TIPO_RW
            varRw(Pos) = Param
        Case TIPO_RX
            varBundleRx(Pos) = Param
        Case TIPO_TX
            varBundleTx(Pos) = Param
        Case TIPO_RXSUBMAPB1
            varRxSubMapB1(Pos) = Param
        Case TIPO_RXSUBMAPB2
            varRxSubMapB2(Pos) = Param
        Case TIPO_RXSUBMAPB3
            varRxSubMapB3(Pos) = Param
        Case TIPO_RXSUBMAPB4
            varRxSubMapB4(Pos) = Param
        Case TIPO_RXSUBMAPB5
            varRxSubMapB5(Pos) = Param
        Case TIPO_RXSUBMAPB6
            varRxSubMapB6(Pos) = Param
        Case TIPO_RXSUBMAPB7
            varRxSubMapB7(Pos) = Param
        Case TIPO_RXSUBMAPB8
            varRxSubMapB8(Pos) = Param
        Case TIPO_TXSUBMAPB1
            varTxSubMapB1(Pos) = Param
        Case TIPO_TXSUBMAPB2
            varTxSubMapB2(Pos) = Param
        Case TIPO_TXSUBMAPB3
            varTxSubMapB3(Pos) = Param
        Case TIPO_TXSUBMAPB4
            varTxSubMapB4(Pos) = Param
        End Select
    End Sub

    Private Function DevuelveDatosHMI(ByVal TipoDireccion As Integer, ByVal Pos As Integer) As Integer
        'Se accede a los datos del HMi
        On Error Resume Next
        Select Case TipoDireccion
        Case TIPO_RO
            DevuelveDatosHMI = varRo(Pos)
        Case TIPO_RW
            DevuelveDatosHMI = varRw(Pos)
        Case TIPO_RX
            DevuelveDatosHMI = varBundleRx(Pos)
        Case TIPO_TX
            DevuelveDatosHMI = varBundleTx(Pos)
        Case TIPO_RXSUBMAPB1
            DevuelveDatosHMI = varRxSubMapB1(Pos)
        Case TIPO_RXSUBMAPB2
            DevuelveDatosHMI = varRxSubMapB2(Pos)
        Case TIPO_RXSUBMAPB3
            DevuelveDatosHMI = varRxSubMapB3(Pos)
        Case TIPO_RXSUBMAPB4
            DevuelveDatosHMI = varRxSubMapB4(Pos)
        Case TIPO_RXSUBMAPB5
            DevuelveDatosHMI = varRxSubMapB5(Pos)
        Case TIPO_RXSUBMAPB6
            DevuelveDatosHMI = varRxSubMapB6(Pos)
        Case TIPO_RXSUBMAPB7
            DevuelveDatosHMI = varRxSubMapB7(Pos)
        Case TIPO_RXSUBMAPB8
            DevuelveDatosHMI = varRxSubMapB8(Pos)
        Case TIPO_TXSUBMAPB1
            DevuelveDatosHMI = varTxSubMapB1(Pos)
        Case TIPO_TXSUBMAPB2
            DevuelveDatosHMI = varTxSubMapB2(Pos)
        Case TIPO_TXSUBMAPB3
            DevuelveDatosHMI = varTxSubMapB3(Pos)
        Case TIPO_TXSUBMAPB4
            DevuelveDatosHMI = varTxSubMapB4(Pos)
        End Select
    End Function

    Private Function DevuelveDatosHMI(ByVal direccion As Integer) As Integer
        On Error Resume Next
        Dim pos As Integer
        Dim tipo As Integer
        ' An address outside every block leaves tipo at 0. No case then matches, and the value
        ' returned is 0.
        pos = calculaDirHMI(direccion, tipo)
        Return DevuelveDatosHMI(tipo, pos)
    End Function

    Private Function DeCadenaANumero(ByVal CadNum As String, ByVal base As Integer)
        On Error Resume Next
        Dim CaracterNumerico As Integer
        Dim Valor As Integer
        Dim i As Integer
        'Convertir la cadena en numero
        Valor = 0
        ' Folds digits from left to right. Example: "7A118" in base 16 is 7*65536 + 10*4096 +
        ' 1*256 + 1*16 + 8 = 499992. The letters A to F are accepted in either case.
        For i = 1 To Len(CadNum)
            If UCase(Mid(CadNum, i, 1)) >= "A" And UCase(Mid(CadNum, i, 1)) <= "F" Then
                CaracterNumerico = DevuelveCaracterHexa(UCase(Mid(CadNum, i, 1)))
            Else
                CaracterNumerico = CInt(Mid(CadNum, i, 1))
            End If
            Valor = Valor * base + CaracterNumerico
        Next
        DeCadenaANumero = Valor
    End Function

    Private Function DevuelveCaracterHexa(ByVal cad As String) As Integer
        On Error Resume Next
        'DevuelveCaracterHexa contiene el valor del caracter hexadecimal situado en la cadena cad
        Dim Resultado As Integer

        Select Case cad
            Case "A"
                Resultado = 10
            Case "B"
                Resultado = 11
            Case "C"
                Resultado = 12
            Case "D"
                Resultado = 13
            Case "E"
                Resultado = 14
            Case "F"
                Resultado = 15
        End Select
        DevuelveCaracterHexa = Resultado
    End Function

    Private Function calculaDirHMI(ByVal addrHMI As Integer) As Integer
        On Error Resume Next
        'calculaDirHMI: coge una dirección de los dsp y la transforma en una dirección de la hmi
        'dir: dirección obtenida a partir del dato
        If addrHMI >= BASE_RO + OFFSET_RO And addrHMI <= BASE_RO + MAX_RO Then
            calculaDirHMI = addrHMI - (BASE_RO + OFFSET_RO)
        ElseIf addrHMI >= BASE_RW And addrHMI <= BASE_RW + MAX_RW Then
            calculaDirHMI = addrHMI - BASE_RW
        End If
    End Function

    Private Function calculaDirHMI(ByVal addrHMI As Integer, ByRef tipo As Integer) As Integer
        On Error Resume Next
        'calculaDirHMI: coge una dirección de los dsp y la transforma en una dirección de la hmi
        'dir: dirección obtenida a partir del dato
        If addrHMI >= BASE_RO + OFFSET_RO And addrHMI <= BASE_RO + MAX_RO Then
            calculaDirHMI = addrHMI - (BASE_RO + OFFSET_RO)
            tipo = TIPO_RO
        ElseIf addrHMI >= BASE_RW And addrHMI <= BASE_RW + MAX_RW Then
            calculaDirHMI = addrHMI - BASE_RW
            tipo = TIPO_RW
        ElseIf addrHMI = BUNDLERX1_ADDR Or addrHMI = BUNDLERX2_ADDR Or addrHMI = BUNDLERX3_ADDR Or _
            addrHMI = BUNDLERX4_ADDR Or addrHMI = BUNDLERX5_ADDR Or addrHMI = BUNDLERX6_ADDR Or _
            addrHMI = BUNDLERX7_ADDR Or addrHMI = BUNDLERX8_ADDR Then
            'calcula la dirección del bundle a partir de la separación entre bloques de bundles
            calculaDirHMI = (addrHMI - BUNDLERX1_ADDR) / &H1000
            tipo = TIPO_RX
        ElseIf addrHMI >= BASE_RXSUBMAPB1 And addrHMI <= BASE_RXSUBMAPB1 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB1
            tipo = TIPO_RXSUBMAPB1
        ElseIf addrHMI >= BASE_RXSUBMAPB2 And addrHMI <= BASE_RXSUBMAPB2 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB2
            tipo = TIPO_RXSUBMAPB2
        ElseIf addrHMI >= BASE_RXSUBMAPB3 And addrHMI <= BASE_RXSUBMAPB3 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB3
            tipo = TIPO_RXSUBMAPB3
        ElseIf addrHMI >= BASE_RXSUBMAPB4 And addrHMI <= BASE_RXSUBMAPB4 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB4
            tipo = TIPO_RXSUBMAPB4
        ElseIf addrHMI >= BASE_RXSUBMAPB5 And addrHMI <= BASE_RXSUBMAPB5 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB5
            tipo = TIPO_RXSUBMAPB5
        ElseIf addrHMI >= BASE_RXSUBMAPB6 And addrHMI <= BASE_RXSUBMAPB6 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB6
            tipo = TIPO_RXSUBMAPB6
        ElseIf addrHMI >= BASE_RXSUBMAPB7 And addrHMI <= BASE_RXSUBMAPB7 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB7
            tipo = TIPO_RXSUBMAPB7
        ElseIf addrHMI >= BASE_RXSUBMAPB8 And addrHMI <= BASE_RXSUBMAPB8 + TMN_CANALES_BUNDLE Then
            'Submap RX
            calculaDirHMI = addrHMI - BASE_RXSUBMAPB8
            tipo = TIPO_RXSUBMAPB8
        ElseIf addrHMI = BUNDLETX1_ADDR Or addrHMI = BUNDLETX2_ADDR Or addrHMI = BUNDLETX3_ADDR Or _
                addrHMI = BUNDLETX4_ADDR Then
            tipo = TIPO_TX
            ' Same spacing as the RX bundles. Example: 52100 hex gives (52100 - 50100) / 1000 = 2.
            calculaDirHMI = (addrHMI - BUNDLETX1_ADDR) / &H1000
        ElseIf addrHMI >= BASE_TXSUBMAPB1 And addrHMI <= BASE_TXSUBMAPB1 + TMN_CANALES_BUNDLE Then
            'Submap TX
            calculaDirHMI = addrHMI - BASE_TXSUBMAPB1
            tipo = TIPO_TXSUBMAPB1
        ElseIf addrHMI >= BASE_TXSUBMAPB2 And addrHMI <= BASE_TXSUBMAPB2 + TMN_CANALES_BUNDLE Then
            'Submap TX
            calculaDirHMI = addrHMI - BASE_TXSUBMAPB2
            tipo = TIPO_TXSUBMAPB2
        ElseIf addrHMI >= BASE_TXSUBMAPB3 And addrHMI <= BASE_TXSUBMAPB3 + TMN_CANALES_BUNDLE Then
            'Submap TX
            calculaDirHMI = addrHMI - BASE_TXSUBMAPB3
            tipo = TIPO_TXSUBMAPB3
        ElseIf addrHMI >= BASE_TXSUBMAPB4 And addrHMI <= BASE_TXSUBMAPB4 + TMN_CANALES_BUNDLE Then
            'Submap TX
            calculaDirHMI = addrHMI - BASE_TXSUBMAPB4
            tipo = TIPO_TXSUBMAPB4
        End If
    End Function

    Private Function compruebaDatoAEnviar(ByVal Num As Integer, ByVal Addr As Integer) As Boolean
        On Error Resume Next
        'compruebaDatoAEnviar: Comprueba si el dato a enviar a la ft coincide con el que hay en el diccionario
        ' Si es así no hace nada y devuelve False y si no es así es cuando ejecuta el comando envia a la
        ' tarjeta y devueve True
        'Num: Valor a enviar a la tarjeta
        'Addr: Dirección HMI donde debería estar ese valor
        If Num <> DevuelveDatosHMI(Addr) Then
            GuardaDatosHMI(Addr, Num)
            compruebaDatoAEnviar = True
        Else
            compruebaDatoAEnviar = False
        End If
    End Function

    Private Function EmpaquetaComandoHMI(ByVal Parametro As Integer, ByVal Addr As String) As String
        On Error Resume Next
        'EmpaquetaComandoHMI: Pone en la forma de protocolo un comando con su única cadena de parámetros
        'Addr: address hmi donde va ese parámetro
        'Parámetro: Valor que al que tiene que ir es
        ' Example: value -5 for address "7A118" gives "F7A118|-5@". It is sent in upper case, and
        ' upper-case echoes are cached only while synchronising.
        EmpaquetaComandoHMI = COMANDO_HMI.ToUpper & Addr & SEPARADOR & CStr(Parametro) & FIN_COMANDO
    End Function

    Private Function EmpaquetaComando(ByVal Comando As Integer, ByVal Dato As String) As String
        On Error Resume Next
        'EmpaquetaComando: en la variable de retorno viene empaquetado un comando para su envio
        'comando: es el código del comando
        'dato: Cadena asociada al comando, la más simple forma del llenar una cadena de dato
        'es mandar un valor con un único dato, es el primer dato envuelto en el comando.
        Dim Cadena As String

        ' Outgoing command letters are the upper-case forms of the COMANDO_ constants. An unknown
        ' code gives only Dato & "@". Example: P_SET_AMPLIFICADOR with "1" gives "Q1@".
        Select Case Comando
        Case P_SET_DATO_HMI
            Cadena = COMANDO_HMI.ToUpper
        Case P_ADDRES_MAC
            Cadena = COMANDO_MAC.ToUpper
        Case P_ADDRESS_IP
            Cadena = COMANDO_IP.ToUpper
        Case P_SUBRED
            Cadena = COMANDO_SUBRED.ToUpper
        Case P_PUERTA_ENLACE
            Cadena = COMANDO_PUERTA_ENLACE.ToUpper
        Case P_SET_AMPLIFICADOR
            Cadena = COMANDO_AMP.ToUpper
        Case P_SET_ATENUADOR
            Cadena = COMANDO_ATENUADOR.ToUpper
        Case P_SET_MP3
            Cadena = COMANDO_MP3.ToUpper
        Case P_SET_PRESET
            Cadena = COMANDO_PRESET.ToUpper
        Case P_SET_CIERRE
            Cadena = COMANDO_CIERRE.ToUpper
        Case P_SET_CONFIG_CIERRE
            Cadena = COMANDO_CONFIG_CIERRE.ToUpper
        Case P_SET_RESET
            Cadena = COMANDO_RESET.ToUpper
        Case P_SET_MIC
            Cadena = COMANDO_SET_MIC.ToUpper
        Case P_SET_UART1
            Cadena = COMANDO_UART1.ToUpper
        Case P_SET_ATEN
            Cadena = COMANDO_SET_ATEN.ToUpper
        Case P_SET_ENABLE_MIC_AVAN
            Cadena = COMANDO_SET_MIC_AVAN.ToUpper()
        Case P_SET_PARAM_MIC_AVAN
            Cadena = COMANDO_SET_PARAM_MIC_AVAN.ToUpper()
        Case Else
            Cadena = ""
        End Select

        Cadena = Cadena & Dato & FIN_COMANDO
        EmpaquetaComando = Cadena
    End Function

    ''' <summary>
    ''' Drives the synchronisation handshake from the unit's flag reply. "00" and "10" request H1.
    ''' "01" marks RW as synchronised and requests H2. "11" asks again for whichever block is still
    ''' missing. "21" sets almacenado, which stops further H2 requests. almacenado is Static, so it
    ''' lasts across calls and reconnections for the life of this instance.
    ''' </summary>
    Private Sub ProcesaComandoFlagSincronizacion(ByVal Comand As String)
        On Error Resume Next
        Static almacenado As Boolean = False
        ' Drops the leading command letter and the trailing "@". Example: "j11@" becomes "11".
        Comand = Mid(Comand, 2, Len(Comand) - 2)
        Select Case Comand
        Case "00"
            'Ninguna comunicación establecida
            daltalix.AgregaComandoPrio("H1@")
        Case "01"
            'Un frame recibido
            SncRw = True
            daltalix.AgregaComandoPrio("H2@")
        Case "10"
            'Dos frame recibidos
            daltalix.AgregaComandoPrio("H1@")

        Case "11"
            'ya se han recibido los tres frames
            If SncRw = False Then
                daltalix.AgregaComandoPrio("H1@")
                almacenado = False
            Else
                If SncRo = False Then
                    If Not almacenado Then
                        daltalix.AgregaComandoPrio("H2@")
                    End If
                Else
                    If SncRo = False And SncRw = True Then
                        SncRo = True
                    End If
                End If
            End If
        Case "21"
            almacenado = True
        End Select
    End Sub

    ''' <summary>
    ''' Connection state takes precedence. A disconnected unit gives ER_EQUIPO_DESCONECTADO, and an
    ''' unsynchronised one gives EQUIPO_SINCRONIZANDOSE, whatever valor is. Only when both blocks
    ''' are synchronised does valor choose between OK and ER_PARAMETROS. Getters that read cached
    ''' state pass True.
    ''' </summary>
    Private Function DiTipoDeError(ByVal valor As Boolean) As Integer
        On Error Resume Next
        '********Lista de posibles datos de Retorno***********
        '   OK
        '   ER_GENERICO
        '   ER_PARAMETROS
        '   ER_EQUIPO_DESCONECTADO
        '	EQUIPO_SINCRONIZANDOSE
        '   ER_VERSION
        'Según esto para hacer esto primero se comprueba que el equipo está programado
        If EstadoEquipo = True Then
            'el estado del equipo es correcto se comprueba si la comunicación entre renic y
            'que el programa está sincronizado con el renic y que no hay fallos en los procedimientos gets
            If SncRo = True And SncRw = True Then
                'Equipo Sincronizado
                If valor = True Then
                    DiTipoDeError = OK
                Else
                    DiTipoDeError = ER_PARAMETROS
                End If
            Else
                'No está sincronizado
                DiTipoDeError = EQUIPO_SINCRONIZANDOSE  'El sofware está buscando el estado de algunas variables o parametros setup
            End If
        Else
            'Equipo desconectado 
            DiTipoDeError = ER_EQUIPO_DESCONECTADO
        End If
    End Function

    ''' <summary>
    ''' Parses the comma-separated monitor reply in a fixed order: temperature 1, fan 1, temperature
    ''' 2, fan 2, expansion module, MP3 module, closures, amplifier, MP3 playing, track, file count,
    ''' SD present, SD protected, then the attenuator and, from firmware 2.1.0, RS-485. Each step
    ''' consumes text up to and including the next comma, so the fields must stay in this order.
    ''' </summary>
    Private Sub ProcesComandoMonitor(ByVal Cadena As String)
        On Error Resume Next
        Dim fin As Integer
        Dim Resultado As Integer
        Dim auxCierres As String
        Dim Actual As Boolean
        Dim i As Integer
        'Decodificar la cadena de trabajo.
        fin = InStr(Cadena, ",", CompareMethod.Text)
        Temperatura1 = CInt(Mid(Cadena, 1, fin))
        Cadena = Mid(Cadena, fin + 1)
        fin = InStr(Cadena, ",", CompareMethod.Text)
        Ventilacion1 = CBool(CInt(Mid(Cadena, 1, fin)))
        Cadena = Mid(Cadena, fin + 1)
        fin = InStr(Cadena, ",", CompareMethod.Text)
        Temperatura2 = CInt(Mid(Cadena, 1, fin))
        Cadena = Mid(Cadena, fin + 1)
        fin = InStr(Cadena, ",", CompareMethod.Text)
        Ventilacion2 = CBool(CInt(Mid(Cadena, 1, fin)))
        Cadena = Mid(Cadena, fin + 1)

        fin = InStr(Cadena, ",", CompareMethod.Text)
        If CInt(Mid(Cadena, 1, fin)) = 1 Then
            'Modulo de expansion
            ModExpansion = True
        Else
            'Sin modulo de expansion
            ModExpansion = False
        End If
        Cadena = Mid(Cadena, fin + 1)

        fin = InStr(Cadena, ",", CompareMethod.Text)
        If CInt(Mid(Cadena, 1, fin)) = 1 Then
            'existe mp3
            MP3 = True
        Else
            'No existe MP3
            MP3 = False
        End If
        Cadena = Mid(Cadena, fin + 1)

        'FUNCIONES DE LOS CIERRES Y DE LOS CONTACTOS
        fin = InStr(Cadena, ",", CompareMethod.Text)
        ' The closure field holds four characters per closure for 16 closures: output, high,
        ' state, active. Example: "0101" is an input, high, state 0, active.
        auxCierres = Mid(Cadena, 1, fin)
        For i = 1 To NUMERO_CIERRES
            Actual = Activo(i)
            Salida(i) = CBool(Mid(auxCierres, 1, 1))
            Alto(i) = CBool(Mid(auxCierres, 2, 1))
            Estado(i) = CBool(Mid(auxCierres, 3, 1))
            Activo(i) = CBool(Mid(auxCierres, 4, 1))
            ' The event fires only for inputs whose active flag changed since the previous monitor
            ' reply. Outputs never raise it. Activo starts False, so the first reply raises it for
            ' every input that reads active.
            If (Salida(i) = False) Then
                If (Activo(i) <> Actual) Then RaiseEvent CierreEntradaActivo(i, Activo(i))
            End If
            'esta funcion envia señal solo si como entrada ha habido un cambio de estado
            auxCierres = Mid(auxCierres, 5)
        Next i
        Cadena = Mid(Cadena, fin + 1)

        fin = InStr(Cadena, ",", CompareMethod.Text)
        If CInt(Mid(Cadena, 1, fin)) = 1 Then
            'Amplificador conectado
            stateAmp = True
        Else
            'Amplificador desconectado
            stateAmp = False
        End If
        Cadena = Mid(Cadena, fin + 1)

        'FUNCION DE RESPUESTA DEL MP3. 
        fin = InStr(Cadena, ",", CompareMethod.Text)
        If CInt(Mid(Cadena, 1, fin)) = 1 Then
            'mp3play
            stateMP3 = True
        Else
            stateMP3 = False
        End If
        Cadena = Mid(Cadena, fin + 1)

        fin = InStr(Cadena, ",", CompareMethod.Text)
        MP3Song = CInt(Mid(Cadena, 1, fin))
        Cadena = Mid(Cadena, fin + 1)
        fin = InStr(Cadena, ",", CompareMethod.Text)
        MP3NFiles = CInt(Mid(Cadena, 1, fin))
        Cadena = Mid(Cadena, fin + 1)

        fin = InStr(Cadena, ",", CompareMethod.Text)
        If CInt(Mid(Cadena, 1, fin)) = 1 Then
            SDIN = True
        Else
            SDIN = False
        End If
        Cadena = Mid(Cadena, fin + 1)

        fin = InStr(Cadena, ",", CompareMethod.Text)
        If CInt(Mid(Cadena, 1, fin)) = 1 Then
            SDPROTECT = True
        Else
            SDPROTECT = False
        End If
        Cadena = Mid(Cadena, fin + 1)

        ' compruebaVersion is true from firmware 2.1.0. Older firmware is read for the attenuator
        ' digit only.
        If compruebaVersion() Then
            fin = InStr(Cadena, ",", CompareMethod.Text)
            ' Only the first character of the field is read.
            Resultado = CInt(Mid(Cadena, 1, 1))
            If Resultado = 0 Then
                stateATT = False
            Else
                stateATT = True
            End If
            Cadena = Mid(Cadena, fin + 1)
            fin = InStr(Cadena, ",", CompareMethod.Text)
            If Mid(Cadena, 1, 1) = "1" Then
                Rs485 = True
            Else
                Rs485 = False
            End If
        Else
            Resultado = CInt(Mid(Cadena, 1, 1))
            If Resultado = 0 Then
                stateATT = False
            Else
                stateATT = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' True for firmware 2.1.0 or later (VERSION1.VERSION2.VERSION3). Gates the RS-485 calls and
    ''' the extra monitor fields.
    ''' </summary>
    Private Function compruebaVersion() As Boolean
        On Error Resume Next
        'Devuelve true si la versión de la daltalix devuelve un reset correctamente
        Dim version As String
        Dim V1 As Integer
        Dim V2 As Integer
        Dim V3 As Integer

        version = daltalix.getVersionEquipo
        ' Reads single digits at positions 21, 23 and 25 of the version text. A reply laid out
        ' like the one set in PStart, "...v1.0.2@", gives 1, 0 and 2. A two-digit part is read by
        ' its first digit only.
        V1 = CInt(Mid(version, 21, 1))   'versión mayor
        V2 = CInt(Mid(version, 23, 1))   'versión menor
        V3 = CInt(Mid(version, 25, 1))   'versión de revisión
        If V1 > VERSION1 Then
            compruebaVersion = True
        ElseIf V1 = VERSION1 Then
            If V2 > VERSION2 Then
                compruebaVersion = True
            ElseIf V2 = VERSION2 Then
                If V3 >= VERSION3 Then
                    compruebaVersion = True
                Else
                    compruebaVersion = False
                End If
            Else
                compruebaVersion = False
            End If
        Else
            compruebaVersion = False
        End If
    End Function

    Private Function compruebaVersionSuperior2_3_0() As Boolean
        'Devuelve true si la versión de la daltalix es superior o igual a la 2.3.0
        Dim version As String
        Dim V1 As Integer
        Dim V2 As Integer
        Dim V3 As Integer

        version = daltalix.getVersionEquipo
        V1 = CInt(Mid(version, 21, 1))   'versión mayor
        V2 = CInt(Mid(version, 23, 1))   'versión menor
        V3 = CInt(Mid(version, 25, 1))   'versión de revisión
        If V1 > VERSION1_CMD_N Then
            compruebaVersionSuperior2_3_0 = True
        ElseIf V1 = VERSION1_CMD_N Then
            If V2 > VERSION2_CMD_N Then
                compruebaVersionSuperior2_3_0 = True
            ElseIf V2 = VERSION2_CMD_N Then
                If V3 >= VERSION3_CMD_N Then
                    compruebaVersionSuperior2_3_0 = True
                Else
                    compruebaVersionSuperior2_3_0 = False
                End If
            Else
                compruebaVersionSuperior2_3_0 = False
            End If
        Else
            compruebaVersionSuperior2_3_0 = False
        End If
    End Function

    Private Function compruebaVersionSuperior2_3_4() As Boolean
        'Devuelve true si la versión de la daltalix es superior o igual a la 2.3.4
        Dim version As String
        Dim V1 As Integer
        Dim V2 As Integer
        Dim V3 As Integer

        version = daltalix.getVersionEquipo
        V1 = CInt(Mid(version, 21, 1))   'versión mayor
        V2 = CInt(Mid(version, 23, 1))   'versión menor
        V3 = CInt(Mid(version, 25, 1))   'versión de revisión
        If V1 > VERSION1_CMD_N Then
            compruebaVersionSuperior2_3_4 = True
        ElseIf V1 = VERSION1_CMD_N Then
            If V2 > VERSION2_CMD_N Then
                compruebaVersionSuperior2_3_4 = True
            ElseIf V2 = VERSION2_CMD_N Then
                If V3 >= VERSION3_CMD_N_MIC_AVAN Then
                    compruebaVersionSuperior2_3_4 = True
                Else
                    compruebaVersionSuperior2_3_4 = False
                End If
            Else
                compruebaVersionSuperior2_3_4 = False
            End If
        Else
            compruebaVersionSuperior2_3_4 = False
        End If
    End Function

    Private Function fiBooleanToInteger(ByVal valor As Boolean) As Integer 'convierte de boolean a integer
        If valor = True Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Private Function fbIntegerToBoolean(ByVal valor As Integer) As Boolean 'Convierte de integer a boolean
        If valor = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' 255 marks every field as not yet read from the unit. All 17 slots (0 to 16) get a 16-entry
    ''' salida array, and parseaParamMicAvan and PGetParamMicAvan rely on that array existing.
    ''' </summary>
    Private Sub inicializaParamMicAvan()
        Dim i As Integer
        Dim j As Integer
        For i = 0 To goParamMicAvan.Length - 1
            goParamMicAvan(i).enable = False
            goParamMicAvan(i).entrada = 255
            goParamMicAvan(i).prioridad = 255
            goParamMicAvan(i).atenuador = False
            goParamMicAvan(i).cierreSalida = 255
            goParamMicAvan(i).subMap = 255
            ' Without this ReDim, salida in each structure would be Nothing.
            ReDim goParamMicAvan(i).salida(15)
            For j = 0 To goParamMicAvan(i).salida.Length - 1
                goParamMicAvan(i).salida(j) = 255
            Next
        Next
    End Sub

    ''' <summary>
    ''' Expects "y&lt;id&gt;,enable,entrada,prioridad,atenuador,subMap,cierreSalida" followed by 16
    ''' outputs. That is 23 comma fields, with the last one ending in "@". The field order matches
    ''' what PSetParamMicAvan sends. Closure id 1 to 16 is stored at index id - 1.
    ''' </summary>
    Private Sub parseaParamMicAvan(ByVal cadena As String)
        Dim cad() As String
        Dim j As Integer
        Dim idx As Integer
        cad = Split(cadena, ",")
        idx = CInt(Mid(cad(0), 2)) - 1
        ' Strips the trailing "@" from the last output so that CInt can read it.
        cad(22) = CInt(Mid(cad(22), 1, cad(22).Length - 1))
        goParamMicAvan(idx).enable = fbIntegerToBoolean(CInt(cad(1)))
        goParamMicAvan(idx).entrada = CInt(cad(2))
        goParamMicAvan(idx).prioridad = CInt(cad(3))
        goParamMicAvan(idx).atenuador = fbIntegerToBoolean(CInt(cad(4)))
        goParamMicAvan(idx).subMap = CInt(cad(5))
        goParamMicAvan(idx).cierreSalida = CInt(cad(6))

        For j = 0 To goParamMicAvan(idx).salida.Length - 1
            ' The 16 outputs start at field 7 and fill salida in order.
            goParamMicAvan(idx).salida(j) = CInt(cad(j + 7))
        Next
    End Sub

#End Region

#Region "Mensaje de estado de equipo, recepción de datos e interrupción"
    ''' <summary>
    ''' OK marks the unit connected and queues firmware-specific queries. From 2.3.0, n and x go on
    ''' the priority queue. From 2.3.4, z and y1 to y16 go on the ordinary queue. ER_EQUIPO and
    ''' PARAMETROS_INCORRECTOS change nothing. Every other state clears synchronisation.
    ''' </summary>
    Private Sub daltalix_EstadoComunicacion(ByVal Estado As Integer) Handles daltalix.EstadoComunicacion
        On Error Resume Next
        Select Case Estado
            Case clsProtocoloComunicacion.OK 'Reinic Conectar
                'enviar los comandos iniciales
                EstadoEquipo = True
                If compruebaVersionSuperior2_3_0() Then
                    daltalix.AgregaComandoPrio(COMANDO_SET_MIC & FIN_COMANDO)
                    daltalix.AgregaComandoPrio(COMANDO_SET_ATEN & FIN_COMANDO)
                End If
                If compruebaVersionSuperior2_3_4() Then
                    daltalix.AgregaComando(COMANDO_SET_MIC_AVAN & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "1" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "2" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "3" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "4" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "5" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "6" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "7" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "8" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "9" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "10" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "11" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "12" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "13" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "14" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "15" & FIN_COMANDO)
                    daltalix.AgregaComando(COMANDO_SET_PARAM_MIC_AVAN & "16" & FIN_COMANDO)
                End If


            Case clsProtocoloComunicacion.ER_EQUIPO 'Reinic recibiendo
            Case clsProtocoloComunicacion.CONECTANDO
                If EstadoEquipo = True Then
                    EstadoEquipo = False
                    ' The full read is queued again only on the change from connected to
                    ' disconnected. Repeated failure states therefore do not stack copies, and the
                    ' next connection starts a fresh dump.
                    InicializaVariablesHmiComunicaciones()
                End If
                SncRo = False
                SncRw = False
            Case clsProtocoloComunicacion.PARAMETROS_INCORRECTOS
            Case Else
                If EstadoEquipo = True Then
                    EstadoEquipo = False
                    InicializaVariablesHmiComunicaciones()
                End If
                SncRo = False
                SncRw = False
        End Select
    End Sub

    Private Sub daltalix_RecepcionDatos(ByVal Estado As Integer, ByVal Datos As String, ByVal Comando As String) Handles daltalix.RecepcionDatos
        On Error Resume Next
        ' Only replies whose state equals OK (1) are processed. Any such reply also marks the unit
        ' connected.
        If Estado = OK Then
            ' Any reply accepted by the protocol object counts as proof of connection.
            EstadoEquipo = True
            procesaComandos(Comando, Datos)
        End If
    End Sub
#End Region

End Class
