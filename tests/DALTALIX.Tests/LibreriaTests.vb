Imports clszDaltalix80s02

''' <summary>
''' A caller's own clsDALTALIX, connected to the stand-in as any caller connects it: PStart on
''' 127.0.0.1, then FbDSPActivo until OK. The compressor and limiter registers of channel 3 are
''' set on the stand-in before the connection reads them.
''' </summary>
Public Class LibreriaConectada
    ''' <summary>
    ''' xUnit's IClassFixture makes one LibreriaConectada for the whole LibreriaTests class, so this
    ''' object, and every setting a test leaves on it, is shared by all its tests.
    ''' </summary>
    Public ReadOnly Equipo As New clsDALTALIX
    ''' <summary>
    ''' Both values are raw fixed-point register values, and the getters are compared against them
    ''' as they are.
    ''' </summary>
    Public Shared ReadOnly Umbral As Integer = CInt(aThresHoldPuntoFijo(-20))
    Public Shared ReadOnly Ratio As Integer = CInt(aRatioPuntoFijo(4))

    Public Sub New()
        Programa.Inicia()
        For Each oid As String In {OID_Compressor_ThresHold(3), OID_Limiter_ThresHold(3)}
            Programa.Unidad.Registro(Convert.ToInt32(oid, 16)) = Umbral
        Next
        Programa.Unidad.Registro(Convert.ToInt32(OID_Compressor_Ratio(3), 16)) = Ratio
        Programa.Unidad.Registro(Convert.ToInt32(OID_Limiter_Bypass(3), 16)) = 1
        Equipo.PStart("127.0.0.1", "2000")
        ' If OK does not arrive within 60 seconds the fixture fails, and with it every test in the
        ' class.
        Assert.True(Sincronizado(Equipo, 60))
    End Sub

    ''' <summary>
    ''' The status is read from the argument FbDSPActivo fills in, not from its return value; the
    ''' check is polled until it is OK or the time runs out.
    ''' </summary>
    Public Shared Function Sincronizado(ByVal equipo As clsDALTALIX, ByVal segundos As Integer) As Boolean
        Dim estado As Integer
        Return Programa.Cumple(Function()
                                   equipo.FbDSPActivo(estado)
                                   Return estado = equipo.OK
                               End Function, segundos)
    End Function
End Class

Public Class LibreriaTests
    Implements IClassFixture(Of LibreriaConectada)
    Private ReadOnly equipo As clsDALTALIX
    Private ReadOnly unidad As UnidadDaltalix = Programa.Unidad

    Public Sub New(ByVal conexion As LibreriaConectada)
        equipo = conexion.Equipo
    End Sub

    <Fact>
    Public Sub SincronizacionPasaDeDesconectadoASincronizandoYOk()
        Dim otro As New clsDALTALIX
        Dim estado As Integer
        ' An object that was never started reports False with ER_EQUIPO_DESCONECTADO.
        Assert.False(otro.FbDSPActivo(estado))
        Assert.Equal(otro.ER_EQUIPO_DESCONECTADO, estado)
        otro.PStart("127.0.0.1", "2000")
        ' Within 10 seconds of PStart it must report True with EQUIPO_SINCRONIZANDOSE, before it
        ' later reaches OK.
        Assert.True(Programa.Cumple(Function() otro.FbDSPActivo(estado) AndAlso estado = otro.EQUIPO_SINCRONIZANDOSE, 10))
        Assert.True(LibreriaConectada.Sincronizado(otro, 60))
        otro.PFinish()
        Assert.False(otro.FbDSPActivo(estado))
        otro.Close()
    End Sub

    <Fact>
    Public Sub RespuestaQueNoRepiteElComandoSeIgnora()
        ' A peer on another port that answers every datagram with a text not holding the command.
        Dim par As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Loopback, 2001))
        ' The peer answers each datagram with the bare bytes x@, with no STX or ETX; the loop ends
        ' when par.Close makes Receive throw.
        Dim hilo As New Threading.Thread(Sub()
                                             Dim origen As New Net.IPEndPoint(Net.IPAddress.Any, 0)
                                             Try
                                                 Do
                                                     par.Receive(origen)
                                                     par.Send({AscW("x"c), AscW("@"c)}.Select(Function(b) CByte(b)).ToArray(), 2, origen)
                                                 Loop
                                             Catch ex As Exception
                                             End Try
                                         End Sub)
        hilo.IsBackground = True
        hilo.Start()
        Dim otro As New clsDALTALIX
        Dim estado As Integer
        otro.PStart("127.0.0.1", "2001")
        ' Two seconds of these replies must not bring the library to an active state.
        Threading.Thread.Sleep(2000)
        Assert.False(otro.FbDSPActivo(estado))
        otro.Close()
        par.Close()
    End Sub

    <Fact>
    Public Sub PFinishMientrasConectaDejaDeSondear()
        ' A peer that answers nothing, so the library keeps probing it while it connects.
        Dim par As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Loopback, 2002))
        Dim origen As New Net.IPEndPoint(Net.IPAddress.Any, 0)
        Dim otro As New clsDALTALIX
        otro.PStart("127.0.0.1", "2002")
        ' The first datagram to arrive shows that the library is probing.
        Assert.True(Programa.Cumple(Function() par.Available > 0))
        otro.PFinish()
        ' The 300 ms pause lets datagrams already in flight arrive before the queue is emptied, so
        ' anything that arrives later was sent after PFinish.
        Threading.Thread.Sleep(300)
        Do While par.Available > 0
            par.Receive(origen)
        Loop
        Threading.Thread.Sleep(1500)
        Assert.Equal(0, par.Available)
        otro.Close()
        par.Close()
    End Sub

    <Fact>
    Public Sub UnSetSoloSeEnviaSiCambiaElValor()
        Dim comando As String = "F" & OID_GananciaE(7) & "|" & CInt(aPV(-9)) & "@"
        Dim ok As Integer
        ' The second identical call must not reach the unit; the count of exactly 1 below checks
        ' this after 300 ms.
        equipo.PSetGananciaCFE(7, -9, ok)
        equipo.PSetGananciaCFE(7, -9, ok)
        Assert.Equal(equipo.OK, ok)
        Assert.True(Programa.Cumple(Function() unidad.Comandos(comando).Count > 0))
        Threading.Thread.Sleep(300)
        Assert.Equal(1, unidad.Comandos(comando).Count)
        Dim ganancia As Integer
        ' The value comes back as -9 in decibels, not as the raw aPV value stored in the register.
        equipo.PGetGananciaCFE(7, ok, ganancia)
        Assert.Equal(-9, ganancia)
    End Sub

    <Fact>
    Public Sub FueraDeRangoDevuelveErrorDeParametrosYNoEnvia()
        Dim valor, ok As Integer
        Dim ganancia1 As String = "F" & OID_GananciaE(1) & "|"
        Dim antes As Integer = unidad.Comandos(ganancia1).Count
        ' Channel 9, and a gain of 50 on channel 1, are out of range; each call must answer
        ' ER_PARAMETROS and send nothing.
        equipo.PGetCompresorThreshold(9, valor, ok)
        Assert.Equal(equipo.ER_PARAMETROS, ok)
        equipo.PSetGananciaCFE(9, -6, ok)
        Assert.Equal(equipo.ER_PARAMETROS, ok)
        equipo.PSetGananciaCFE(1, 50, ok)
        Assert.Equal(equipo.ER_PARAMETROS, ok)
        Threading.Thread.Sleep(500)
        ' F| would be a set with an empty address, and the count for gain 1 must stay where it
        ' was.
        Assert.Empty(unidad.Comandos("F|"))
        Assert.Equal(antes, unidad.Comandos(ganancia1).Count)
    End Sub

    <Fact>
    Public Sub CompresorYLimitadorDevuelvenElValorDelEquipo()
        Dim valor, ok As Integer
        ' These getters return the raw values the fixture wrote, as the comparisons with Umbral
        ' and Ratio show, while PGetTono below returns decibels.
        equipo.PGetCompresorThreshold(3, valor, ok)
        Assert.Equal(LibreriaConectada.Umbral, valor)
        Assert.Equal(equipo.OK, ok)
        equipo.PGetCompresorRatio(3, valor, ok)
        Assert.Equal(LibreriaConectada.Ratio, valor)
        equipo.PGetLimitadorThreshold(3, valor, ok)
        Assert.Equal(LibreriaConectada.Umbral, valor)
        equipo.PGetLimitadorBypass(3, valor, ok)
        Assert.Equal(1, valor)
    End Sub

    <Fact>
    Public Sub TonoSeLeeEnLosMismosDecibelios()
        Dim valor, ok As Integer
        equipo.PSetTono(2, -12, ok)
        ' The register receives the fixed-point form of -12, yet PGetTono gives back -12, so the
        ' conversion works in both directions.
        Assert.True(Programa.Llega(OID_Tono_Gain(2, 2), CInt(aLevelTonoPuntoFijo(-12))))
        equipo.PGetTono(2, valor, ok)
        Assert.Equal(-12, valor)
        equipo.PSetTono(2, 0, ok)
        equipo.PGetTono(2, valor, ok)
        Assert.Equal(0, valor)
    End Sub

    <Fact>
    Public Sub SubmapRxDelBundle6()
        Dim valor, ok As Integer
        ' Submap 3 of bundle 6 is stored unconverted in register rxSubMap3B6: 35 is written and
        ' read back as 35.
        equipo.PSetRxSubMap(6, 3, 35, ok)
        Assert.True(Programa.Llega(rxSubMap3B6, 35))
        equipo.PGetRxSubMap(6, 3, ok, valor)
        Assert.Equal(35, valor)
        Assert.Equal(equipo.OK, ok)
    End Sub

    <Fact>
    Public Sub TiempoDeDesconexion()
        equipo.TiempoDesconexionDelEquipo = 4000
        Assert.Equal(4000, equipo.TiempoDesconexionDelEquipo)
    End Sub

    <Fact>
    Public Sub Mp3ParadoConPistaNoSeLeeComoReproduciendo()
        Dim reproduciendo, existe As Boolean
        Dim pista, pistas, ok As Integer
        equipo.PSetMP3(True, 42, True, ok)
        Assert.True(Programa.Cumple(Function() unidad.Comandos("S000421@").Count > 0))
        Assert.True(Programa.Cumple(Function()
                                                 equipo.PGetMP3(reproduciendo, pista, pistas, ok)
                                                 Return reproduciendo AndAlso pista = 42
                                             End Function))
        equipo.PSetMP3(False, 0, False, ok)
        Assert.True(Programa.Cumple(Function()
                                                 equipo.PGetMP3(reproduciendo, pista, pistas, ok)
                                                 Return Not reproduciendo
                                             End Function))
        Assert.Equal(42, pista)
        Assert.Equal(unidad.NumPistas, pistas)
        equipo.PGetMP3In(existe, ok)
        Assert.True(existe)
    End Sub

    <Fact>
    Public Sub TemperaturasVentiladoresYSD()
        Dim t1, t2, ok As Integer
        Dim v1, v2, sd, protegida As Boolean
        unidad.Temperatura1 = 47 : unidad.Ventilador1 = True : unidad.Temperatura2 = 52 : unidad.SDProtegida = True
        Assert.True(Programa.Cumple(Function()
                                                 equipo.PGetTemperatura(t1, v1, t2, v2, ok)
                                                 equipo.PGetSDProtect(protegida, ok)
                                                 Return t1 = 47 AndAlso t2 = 52 AndAlso protegida
                                             End Function))
        Assert.True(v1)
        Assert.False(v2)
        equipo.PGetSDIn(sd, ok)
        Assert.True(sd)
        unidad.SDProtegida = False
    End Sub

    <Fact>
    Public Sub CierresConfiguracionYEstado()
        Dim ok As Integer
        Dim salida, alto, activo As Boolean
        ' Expected on the wire as P0511@: closure 05, then 1 for output and 1 for high, which the
        ' P branch stores in CierreSalida(5) and CierreAlto(5).
        equipo.PSetConfigCierres(5, True, True, ok)
        Assert.True(Programa.Cumple(Function()
                                                 equipo.PGetConfigCierres(5, salida, alto, ok)
                                                 Return salida AndAlso alto
                                             End Function))
        Assert.Equal(1, unidad.Comandos("P0511@").Count)
        equipo.PSetCierre(5, True, ok)
        Assert.True(Programa.Cumple(Function()
                                                 equipo.PGetCierre(5, activo, ok)
                                                 Return activo
                                             End Function))
        equipo.PGetCierre(17, activo, ok)
        Assert.Equal(equipo.ER_PARAMETROS, ok)
    End Sub

    <Fact>
    Public Sub AmplificadorYAtenuador24V()
        Dim ok As Integer
        Dim amplificador, atenuador As Boolean
        ' Both flags are set and then cleared, and each time the check polls until both getters
        ' agree, so a flag stuck in either state fails.
        equipo.PSetAmplificador(True, ok)
        equipo.PSetAtenuador24V(True, ok)
        Assert.True(Programa.Cumple(Function()
                                                 equipo.PGetAmplificador(amplificador, ok)
                                                 equipo.PGetAtenuador24V(atenuador, ok)
                                                 Return amplificador AndAlso atenuador
                                             End Function))
        equipo.PSetAmplificador(False, ok)
        equipo.PSetAtenuador24V(False, ok)
        Assert.True(Programa.Cumple(Function()
                                                 equipo.PGetAmplificador(amplificador, ok)
                                                 equipo.PGetAtenuador24V(atenuador, ok)
                                                 Return Not amplificador AndAlso Not atenuador
                                             End Function))
    End Sub
End Class
