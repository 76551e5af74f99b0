' Holds the single link to the DSP unit in equipo and moves the whole parameter set between the
' unit and the program's shared arrays. connect validates the typed address, restarts the link and
' hands control to the connect timer. disconnect clears closures, updates the state and closes the
' link, and activate starts the level-meter and DSP-ready timers. readParamsFromDALTALIX pulls
' every value from the unit, converts it into local units and refreshes the panels. setAll
' converts the local values back and writes them out, applying mute, solo and bypass flags on the
' way, while readParams loads a preset file instead and then activates.
Option Explicit On
Imports System.Net

Module Connection
    ' conexion unica de clase
    Public WithEvents equipo As New clszDaltalix80s02.clsDALTALIX
    ''' <summary>
    ''' readParams sets this to True before loading a preset file, and nothing in this module sets
    ''' it back to False.
    ''' </summary>
    Public readFromFile As Boolean
    Public lineFree As Boolean
    Public connectionState As Integer                       ' a ConnectionStates value

    ''' <summary>
    ''' The states main2.setState shows. activate sets Syncing, and the DSP-ready timer sets active.
    ''' </summary>
    Public Enum ConnectionStates
        disconnected = 0
        Connecting = 1
        Syncing = 2
        active = 3
    End Enum

    ''' <summary>
    ''' The same states under the names the timers use.
    ''' </summary>
    Public Enum State
        ''' <summary>
        ''' Connecting has no alias here, so a connectionState of 1 has no State name; the other
        ''' three map one to one.
        ''' </summary>
        Inactiva = ConnectionStates.disconnected
        Conectado = ConnectionStates.Syncing
        Leyendo = ConnectionStates.active
    End Enum

    Public Sub connect()
        ' With On Error Resume Next, a call that raises is skipped and the next line still runs,
        ' so the connect timer is enabled even if PStart fails.
        On Error Resume Next
        ' Spaces around the typed address are dropped before validation, so padding alone does not
        ' make it invalid.
        Dim Address As String = Trim(ipbox.Text)

        If IsIpAddressValid(Address) Then
            ' The connect timer takes over from here.
            main2.setState(ConnectionStates.Connecting)
            ' PFinish is the same call disconnect ends with, so connect starts the new link from
            ' the state disconnect leaves, even if a link was already open.
            equipo.PFinish()
            equipo.PStart(Address, "2000")
            ' A new connection is activated once more, even when the last one ended by a reset.
            timers.unaVezConectado = False
            timers.timerConnect.Enabled = True
        Else
            ' On an invalid address nothing else changes: no state change, no PFinish and no
            ' timer.
            MsgBox("IP no válida", MsgBoxStyle.Critical, "Validación de IP")
        End If
    End Sub

    Public Sub disconnect()
        On Error Resume Next
        ' connectionState drops at once, but main2.setState is called only after the closures are
        ' cleared, and the link is closed after that.
        connectionState = ConnectionStates.disconnected
        timers.timerUpdateVum.Enabled = False
        timers.ContDesconectado = 0
        ' Cleared here and in connect, so either path leaves the flag False for the next session.
        timers.unaVezConectado = False

        ' Closure signals 1 to 22 are cleared before the state drops to disconnected.
        For i As Integer = 1 To 22
            mat2.signalOff(i)  ' limpiamos matrices de cierres
        Next

        main2.setState(ConnectionStates.disconnected)
        ' The link is closed last, after the timers, closures and displayed state are already
        ' reset.
        equipo.PFinish()
    End Sub

    ''' <summary>
    ''' Turns on the level-meter and DSP-ready timers and sets Syncing.
    ''' </summary>
    Public Sub activate()
        On Error Resume Next
        timers.timerUpdateVum.Enabled = True
        ' The state is set to Syncing between the two timer enables; the DSP-ready timer starts
        ' last.
        main2.setState(ConnectionStates.Syncing)
        timers.timerDSPReady.Enabled = True
    End Sub

    Public Sub readParams()
        On Error Resume Next
        ' The flag is already True while the preset loads and stays True afterwards; activate then
        ' starts the same timers a live connection uses.
        readFromFile = True
        readParamsFromFile()
        activate()
    End Sub

    Public Sub readParamsFromFile()
        On Error Resume Next
        saving.CargaPresetArchivo()
    End Sub
    ''' <summary>
    ''' Puts every local parameter array back to its default: gains, meters and EQ gains at 0, EQ
    ''' bands at 1000 and 300, routing, mixer and tones at 0, and noise levels at 0 with their flags
    ''' at 1.
    ''' </summary>
    Private Sub resetParams()
        On Error Resume Next
        For i As Integer = 1 To 8           ' 8 canales de entrada
            inGains(i) = 0                  ' ganancia entrada
            inVumetro(i) = 0                ' valor del vumetro
            For j As Integer = 1 To 7       ' 7 secciones de Eq
                inEq(i, j, 1) = 0           ' ganancia
                inEq(i, j, 2) = 1000        ' frecuencia
                inEq(i, j, 3) = 300         ' bandwidth
            Next j
            For k As Integer = 1 To 6       ' 6 variables de compresor
                compresor(i, k) = 0
            Next k
            ' This overwrites slots 2 to 4 after the loop above zeroed all six, so each compressor
            ' and limiter ends as 0, 1, 1, 1, 0, 0.
            For k As Integer = 2 To 4
                compresor(i, k) = 1
            Next k

        Next i

        For i As Integer = 1 To 8           ' 8 canales de salida
            outGains(i) = 0                 ' ganancia salida
            outVumetro(i) = 0               ' valor del vumetro
            For j As Integer = 1 To 7       ' 7 secciones de Eq
                outEq(i, j, 1) = 0          ' ganancia
                outEq(i, j, 2) = 1000       ' frecuencia
                outEq(i, j, 3) = 300        ' bandwidth
            Next j
            For k As Integer = 1 To 6       ' 6 variables de limitador
                limitador(i, k) = 0
            Next k
            For k As Integer = 2 To 4
                limitador(i, k) = 1
            Next k
        Next i

        For i As Integer = 1 To 16          ' salidas
            outputRouting(i) = 0            ' routing
        Next i

        For cf As Integer = 1 To 4          ' 4 buses de mixer
            For v As Integer = 1 To 16      ' entradas
                For p As Integer = 1 To 3
                    mixerIns(cf, v, p) = 0  ' ganancia entrada
                Next p
            Next v
            For p As Integer = 1 To 3
                mixerOuts(cf, p) = 0 ' ganancia salida
            Next p
        Next cf

        For i As Integer = 1 To 8           ' 8 canales de entrada
            For j As Integer = 1 To 4       ' 4 secciones de tono
                tono(i, j) = 0
            Next j
        Next i

        For i As Integer = 1 To 2           ' 2 tonos maestros
            tonoMaster(i) = 0               ' valor de ganancia
        Next i

        tonoMaster(3) = 1000                ' frecuencia fija de 1000

        For i As Integer = 1 To 8           ' 8 canales de entrada
            For j As Integer = 1 To 2       ' dos pautas de lectura del delay
                delay(i, j) = 0
            Next
        Next i

        ' reseteamos ruido
        whiteNoise(1) = 0 : whiteNoise(2) = 1
        pinkNoise(1) = 0 : pinkNoise(2) = 1


    End Sub

    Public Sub readParamsFromDALTALIX()
        ' lee todos los parametros desde las memorias del dsp y los pone en las variables del ordenador
        On Error Resume Next
        Dim parCompresor As Boolean
        Dim tCierreAux As mdlExpansionControl.tCierre
        Dim parThresHold As Integer
        Dim parActivo As Boolean
        Dim parGanaMinima As Integer
        Dim parGanaMaxima As Integer
        Dim parIndirec(15) As Integer
        Dim parRatio As Integer
        Dim sValor As Double
        Dim DireccionRed As Integer
        Dim ContBus As Integer
        Dim DestEntrada As Integer
        Dim ContSub As Integer
        ' Filled by FbDSPActivo and compared with equipo.OK both before the reads and again before
        ' the panels are refreshed.
        Dim estado As Integer

        ' The values come from the unit's copy only while it is connected and synchronised; any
        ' other time every read fails and would leave 0 in its slot.
        If Not equipo.FbDSPActivo(estado) Or estado <> equipo.OK Then Exit Sub

        For i As Integer = 1 To 8           ' 8 canales de entrada
            ' Gains are written straight into inGains through the ByRef argument, while the EQ
            ' values arrive in sValor and go through adB2, aFreq and aBndw.
            equipo.PGetGananciaCFE(i, ok, inGains(i))            ' ganancia entrada
            For j As Integer = 1 To 7       ' 7 secciones de Eq
                tempHMI = mdlVarCobraNet.OID_EntradaEqGanancia(i, j)
                equipo.PGetDatoDSP(tempHMI, sValor, ok)
                inEq(i, j, 1) = adB2(sValor) ' ganancia
                tempHMI = mdlVarCobraNet.OID_EntradaEqFrequencia(i, j)
                equipo.PGetDatoDSP(tempHMI, sValor, ok)
                inEq(i, j, 2) = aFreq(sValor) ' frecuencia
                tempHMI = mdlVarCobraNet.OID_EntradaEqBandwidth(i, j)
                equipo.PGetDatoDSP(tempHMI, sValor, ok)
                ' aBndw takes the gain and frequency already converted two steps above, so within
                ' each band those two must be read before the bandwidth.
                inEq(i, j, 3) = aBndw(sValor, inEq(i, j, 1), inEq(i, j, 2)) ' bandwidth
            Next j
            tempHMI = mdlVarCobraNet.OID_Compressor_ThresHold(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            compresor(i, 1) = mdlVarCobraNet.aThresHold(sValor)
            tempHMI = mdlVarCobraNet.OID_Compressor_Ratio(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            compresor(i, 2) = mdlVarCobraNet.aRatio(sValor)
            tempHMI = mdlVarCobraNet.OID_Compressor_Attack(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            compresor(i, 3) = mdlVarCobraNet.aAttack(sValor)
            tempHMI = mdlVarCobraNet.OID_Compressor_Release(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            compresor(i, 4) = mdlVarCobraNet.aAttack(sValor)
            tempHMI = mdlVarCobraNet.OID_Compressor_SoftKnee(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            compresor(i, 5) = mdlVarCobraNet.aSoftKnee(sValor)
            tempHMI = mdlVarCobraNet.OID_Compressor_Bypass(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            ' Bypass is stored raw with no conversion; setAll writes it back with only CInt.
            compresor(i, 6) = sValor
        Next i

        For i As Integer = 1 To 8           ' 8 canales de salida
            equipo.PGetGananciaCFS(i, ok, outGains(i))           ' ganancia salida
            For j As Integer = 1 To 7       ' 7 secciones de Eq
                tempHMI = mdlVarCobraNet.OID_SalidaEqGanancia(i, j)
                equipo.PGetDatoDSP(tempHMI, sValor, ok)
                outEq(i, j, 1) = adB2(sValor) ' ganancia
                tempHMI = mdlVarCobraNet.OID_SalidaEqFrequencia(i, j)
                equipo.PGetDatoDSP(tempHMI, sValor, ok)
                outEq(i, j, 2) = aFreq(sValor) ' frecuencia
                tempHMI = mdlVarCobraNet.OID_SalidaEqBandwidth(i, j)
                equipo.PGetDatoDSP(tempHMI, sValor, ok)
                outEq(i, j, 3) = aBndw(sValor, outEq(i, j, 1), outEq(i, j, 2)) ' bandwidth
            Next j
            tempHMI = mdlVarCobraNet.OID_Limiter_ThresHold(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            limitador(i, 1) = mdlVarCobraNet.aThresHold(sValor)
            tempHMI = mdlVarCobraNet.OID_Limiter_Ratio(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            limitador(i, 2) = mdlVarCobraNet.aRatio(sValor)
            tempHMI = mdlVarCobraNet.OID_Limiter_Attack(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            limitador(i, 3) = mdlVarCobraNet.aAttack(sValor)
            tempHMI = mdlVarCobraNet.OID_Limiter_Release(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            limitador(i, 4) = mdlVarCobraNet.aAttack(sValor)
            tempHMI = mdlVarCobraNet.OID_Limiter_SoftKnee(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            limitador(i, 5) = mdlVarCobraNet.aSoftKnee(sValor)
            tempHMI = mdlVarCobraNet.OID_Limiter_Bypass(i)
            equipo.PGetDatoDSP(tempHMI, sValor, ok)
            limitador(i, 6) = sValor
        Next i

        For i As Integer = 1 To 16          ' salidas
            equipo.PGetSalida(i, ok, outputRouting(i))           ' routing
        Next i

        For DestEntrada = 1 To 4
            For ContBus = 1 To 16
                tempHMI = mdlVarCobraNet.OID_Mixer_Gain(DestEntrada, ContBus)
                ' The mixer gain goes raw into slot 1. When it is not -100, slot 2 (the input mute
                ' setAll checks) is cleared, and slot 3 is set to 1 if the bus has any solo. A
                ' read of -100 leaves slots 2 and 3 at their local values.
                equipo.PGetDatoDSP(tempHMI, mixerIns(DestEntrada, ContBus, 1), ok)
                If mixerIns(DestEntrada, ContBus, 1) <> -100 Then
                    mixerIns(DestEntrada, ContBus, 2) = 0
                    If anySoloMixer(DestEntrada) Then
                        mixerIns(DestEntrada, ContBus, 3) = 1
                    End If
                End If
            Next ContBus
        Next DestEntrada

        For i As Integer = 1 To 8           ' 8 canales de entrada
            equipo.PGetTono(i, tono(i, 2), ok)
            If tono(i, 2) <> -100 Then
                ' Slot 4 is cleared unless the read level is -100; setAll later calls
                ' tonoParamChanged with that same index 4 for every channel.
                tono(i, 4) = 0
            End If
        Next i

        equipo.PGetTonoMaster(tonoMaster(1), ok)
        If tonoMaster(1) <> -100 Then
            tonoMaster(2) = 0
        End If

        ' This fills slot 3, the frequency that resetParams sets to 1000 and setAll passes to
        ' ton.setFreq.
        equipo.PGetTonoFrec(tonoMaster(3), ok)

        For i As Integer = 1 To 8           ' 8 canales de entrada
            tempHMI = mdlVarCobraNet.OID_Delay_Delay(i)
            equipo.PGetDatoDSP(tempHMI, delay(i, 1), ok)
            ' A non-zero delay clears slot 2, the flag that makes setAll send 0; a delay read as 0
            ' leaves the flag as it was.
            If delay(i, 1) <> 0 Then
                delay(i, 2) = 0
            End If
        Next

        ' leemos el ruido
        tempHMI = mdlVarCobraNet.OID_White_Noise
        equipo.PGetDatoDSP(tempHMI, whiteNoise(1), ok)
        ' The raw value is read into slot 1 and then replaced by its converted form, so slot 1
        ' never keeps the raw unit value; a converted -100 sets flag 1, any other value sets 0.
        whiteNoise(1) = aWhiteNoise(whiteNoise(1))
        If whiteNoise(1) = -100 Then
            whiteNoise(2) = 1
        Else
            whiteNoise(2) = 0
        End If

        tempHMI = mdlVarCobraNet.OID_Pink_Noise
        equipo.PGetDatoDSP(tempHMI, pinkNoise(1), ok)
        pinkNoise(1) = aPinkNoise(pinkNoise(1))
        If pinkNoise(1) = -100 Then
            pinkNoise(2) = 1
        Else
            pinkNoise(2) = 0
        End If

        For DireccionRed = 1 To 8
            equipo.PGetBundleEntrada(DireccionRed, ok, sValor) ': read from mem
            ' sValor is a Double, and CInt rounds it to the nearest integer with ties going to
            ' even, so 2.5 becomes 2.
            ObjBundle.setBundleRx(DireccionRed, CInt(sValor))
        Next

        For DireccionRed = 1 To 4
            equipo.PGetBundleSalida(DireccionRed, ok, sValor) ': read from mem
            ObjBundle.setBundleTx(DireccionRed, CInt(sValor))
        Next

        For DireccionRed = 1 To 8
            For ContSub = 1 To 8
                equipo.PGetRxSubMap(DireccionRed, ContSub, ok, sValor)
                ' Raw values below 33 are stored as 0 and larger ones are shifted down by 32, so
                ' 35 is stored as 3. setAll writes 3 back as 35 and 0 as 0, so raw values 1 to 32
                ' come back as 0.
                If sValor < 33 Then
                    ObjBundle.setSubMapRx(DireccionRed, ContSub, 0)
                Else
                    ObjBundle.setSubMapRx(DireccionRed, ContSub, sValor - 32)
                End If

            Next
        Next

        For DireccionRed = 1 To 4
            For ContSub = 1 To 8
                equipo.PGetTxSubMap(DireccionRed, ContSub, ok, sValor) ': read from mem
                ' Tx submaps have no offset; they are stored and later written unchanged.
                ObjBundle.setSubMapTx(DireccionRed, ContSub, sValor)
            Next
        Next

        For ContBus = 1 To 16
            ' The same tCierreAux is filled by both calls on each pass and then handed to
            ' updateCierre for closure ContBus.
            equipo.PGetConfigCierres(ContBus, tCierreAux.Direccion, tCierreAux.Trigger, ok)
            equipo.PGetCierre(ContBus, tCierreAux.Estado, ok)
            ObjMdlExpansion.updateCierre(ContBus, tCierreAux)
        Next

        Dim Habilitada As Boolean
        Dim Version As Integer

        ' Habilitada and Version are reused for each option; the options go into config slots 1,
        ' 2, 0, 3, 4 and 5 in that order.
        equipo.PGetAmplificador(Habilitada, Version)
        ObjMdlExpansion.updateVarConfigMdlExp(1, Habilitada)

        equipo.PGetAtenuador24V(Habilitada, Version)
        ObjMdlExpansion.updateVarConfigMdlExp(2, Habilitada)

        equipo.PGetComunicaciones485(Habilitada, Version)
        ' When Version comes back as equipo.ER_VERSION, the option is disabled and its config slot is
        ' not updated. The amplifier and 24V attenuator reads above do not check Version.
        If Version = equipo.ER_VERSION Then
            ObjMdlExpansion.EnableComunicaciones485(False)
        Else
            ObjMdlExpansion.updateVarConfigMdlExp(0, Habilitada)
        End If

        equipo.PGetConfigGestionAutomaticaMicrofonos(Habilitada, Version)
        If Version = equipo.ER_VERSION Then
            ObjMdlExpansion.EnableConfigMicA1(False)
        Else
            ObjMdlExpansion.updateVarConfigMdlExp(3, Habilitada)
        End If

        equipo.PGetConfigAtenuadores(Habilitada, Version)
        If Version = equipo.ER_VERSION Then
            ObjMdlExpansion.EnableConfigAten(False)
        Else
            ObjMdlExpansion.updateVarConfigMdlExp(4, Habilitada)
        End If

        ' When supported, this option both records its flag and switches the advanced mic
        ' parameters on or off to match; otherwise those parameters are disabled.
        equipo.PGetEnableMicAvan(Habilitada, Version)
        If Version = equipo.ER_VERSION Then
            ObjMdlExpansion.EnableParamMicAvan(False)
        Else
            ObjMdlExpansion.updateVarConfigMdlExp(5, Habilitada)
            ObjMdlExpansion.EnableParamMicAvan(Habilitada)
        End If


        For Micro As Integer = 1 To 16
            ' The parameter variables and the parIndirec array are reused for all 16 mics, and a
            ' mic's values are passed on only when its own Version is not ER_VERSION.
            equipo.PGetParamMicAvan(Micro, parActivo, parCompresor, parGanaMinima, parGanaMaxima, parThresHold, parRatio, parIndirec, Version)

            If Version <> equipo.ER_VERSION Then
                ObjMdlExpansion.updateParamMicAvan(Micro, parActivo, parCompresor, parGanaMinima, parGanaMaxima, parThresHold, parRatio, parIndirec)
            End If
        Next

        ' Called once, after every config slot and mic parameter has been updated.
        ObjMdlExpansion.updateConfigMdlExp()

        ' Panels are refreshed last, so they show the complete read; a unit lost during the read
        ' leaves a partial one, which is not shown.
        If Not equipo.FbDSPActivo(estado) Or estado <> equipo.OK Then Exit Sub
        updatePanels()
    End Sub

    Public Sub setAll()
        ' escribe todos los parametros de las variables locales al dsp
        On Error Resume Next
        Dim Direccion As String = ""
        Dim Valor As Integer
        Dim ok As Integer

        ' entradas
        For i As Integer = 1 To 8           ' 8 canales de entrada
            ' Gains are sent with CInt only, and the EQ values go through aPV, aFreqPuntoFijo and
            ' aBndwPuntoFijo on the way out.
            equipo.PSetGananciaCFE(i, CInt(inGains(i)), ok)                       ' ganancia entrada
            For j As Integer = 1 To 7       ' 7 secciones de Eq         
                Direccion = mdlVarCobraNet.OID_EntradaEqGanancia(i, j)
                Valor = CInt(aPV(inEq(i, j, 1)))
                equipo.PSetDatoDSP(Direccion, Valor, ok)
                Direccion = mdlVarCobraNet.OID_EntradaEqFrequencia(i, j)
                Valor = CInt(aFreqPuntoFijo(inEq(i, j, 2)))
                equipo.PSetDatoDSP(Direccion, Valor, ok)
                Direccion = mdlVarCobraNet.OID_EntradaEqBandwidth(i, j)
                ' aBndwPuntoFijo takes bandwidth, frequency, gain, which is a different argument
                ' order from aBndw in the read above (bandwidth, gain, frequency).
                Valor = CInt(aBndwPuntoFijo(inEq(i, j, 3), inEq(i, j, 2), inEq(i, j, 1)))
                equipo.PSetDatoDSP(Direccion, Valor, ok)
            Next j
            Direccion = mdlVarCobraNet.OID_Compressor_ThresHold(i)
            equipo.PSetDatoDSP(Direccion, CInt(aThresHoldPuntoFijo(compresor(i, 1))), ok)
            Direccion = mdlVarCobraNet.OID_Compressor_Ratio(i)
            equipo.PSetDatoDSP(Direccion, CInt(aRatioPuntoFijo(compresor(i, 2))), ok)
            Direccion = mdlVarCobraNet.OID_Compressor_Attack(i)
            equipo.PSetDatoDSP(Direccion, CInt(aAttackPuntoFijo(compresor(i, 3))), ok)
            Direccion = mdlVarCobraNet.OID_Compressor_Release(i)
            equipo.PSetDatoDSP(Direccion, CInt(aReleasePuntoFijo(compresor(i, 4))), ok)
            Direccion = mdlVarCobraNet.OID_Compressor_SoftKnee(i)
            equipo.PSetDatoDSP(Direccion, CInt(aSoftKneePuntoFijo(compresor(i, 5))), ok)
            Direccion = mdlVarCobraNet.OID_Compressor_Bypass(i)
            equipo.PSetDatoDSP(Direccion, CInt(compresor(i, 6)), ok)
        Next i

        For i As Integer = 1 To 8           ' 8 canales de salida
            equipo.PSetGananciaCFS(i, CInt(outGains(i)), ok)           ' ganancia salida
            For j As Integer = 1 To 7       ' 7 secciones de Eq         
                Direccion = mdlVarCobraNet.OID_SalidaEqGanancia(i, j)
                Valor = CInt(aPV(outEq(i, j, 1)))
                equipo.PSetDatoDSP(Direccion, Valor, ok)
                Direccion = mdlVarCobraNet.OID_SalidaEqFrequencia(i, j)
                Valor = CInt(aFreqPuntoFijo(outEq(i, j, 2)))
                equipo.PSetDatoDSP(Direccion, Valor, ok)
                Direccion = mdlVarCobraNet.OID_SalidaEqBandwidth(i, j)
                Valor = CInt(aBndwPuntoFijo(outEq(i, j, 3), outEq(i, j, 2), outEq(i, j, 1)))
                equipo.PSetDatoDSP(Direccion, Valor, ok)
            Next j
            Direccion = mdlVarCobraNet.OID_Limiter_ThresHold(i)
            equipo.PSetDatoDSP(Direccion, CInt(aThresHoldPuntoFijo(limitador(i, 1))), ok)
            Direccion = mdlVarCobraNet.OID_Limiter_Ratio(i)
            equipo.PSetDatoDSP(Direccion, CInt(aRatioPuntoFijo(limitador(i, 2))), ok)
            Direccion = mdlVarCobraNet.OID_Limiter_Attack(i)
            equipo.PSetDatoDSP(Direccion, CInt(aAttackPuntoFijo(limitador(i, 3))), ok)
            Direccion = mdlVarCobraNet.OID_Limiter_Release(i)
            equipo.PSetDatoDSP(Direccion, CInt(aReleasePuntoFijo(limitador(i, 4))), ok)
            Direccion = mdlVarCobraNet.OID_Limiter_SoftKnee(i)
            equipo.PSetDatoDSP(Direccion, CInt(aSoftKneePuntoFijo(limitador(i, 5))), ok)
            Direccion = mdlVarCobraNet.OID_Limiter_Bypass(i)
            equipo.PSetDatoDSP(Direccion, CInt(limitador(i, 6)), ok)
        Next i

        ' salidas/expansiones/canalfiltrado
        For i As Integer = 1 To 16              ' salidas
            ' Routing values are passed as stored, with no conversion, for all 16 outputs.
            equipo.PSetSalida(i, outputRouting(i), ok)           ' routing
        Next i

        ' Seteamos los buses de mixer
        For DestEntrada As Integer = 1 To 4
            For ContBus As Integer = 1 To 16
                tempHMI = mdlVarCobraNet.OID_Mixer_Gain(DestEntrada, ContBus)
                If mixerIns(DestEntrada, ContBus, 2) <> 0 Or mixerOuts(DestEntrada, 2) <> 0 Or (Not anySoloMixer(DestEntrada) = 0 And mixerIns(DestEntrada, ContBus, 3) = 0) Then
                    'mute de entrada o de salida o si hay algun solo y este no lo tiene desactivado
                    equipo.PSetDatoDSP(tempHMI, 0, ok)
                Else
                    ' The value sent is the input gain times the bus output gain, rounded by CInt
                    ' to the nearest integer with ties to even; 3 and 1.5 give 4.5, which is sent
                    ' as 4.
                    equipo.PSetDatoDSP(tempHMI, CInt(mixerIns(DestEntrada, ContBus, 1) * mixerOuts(DestEntrada, 1)), ok)
                End If
            Next ContBus
        Next DestEntrada

        ' seteamos delays
        For DireccionRed As Integer = 1 To 8
            tempHMI = mdlVarCobraNet.OID_Delay_Delay(DireccionRed)
            If delay(DireccionRed, 2) <> 0 Then
                ' A set flag sends 0, but delay slot 1 keeps its local value, so clearing the flag
                ' sends the stored delay again on the next setAll.
                equipo.PSetDatoDSP(tempHMI, 0, ok)
            Else
                equipo.PSetDatoDSP(tempHMI, CInt(delay(DireccionRed, 1)), ok) ' metemos el dato por la direccion de red que procese
            End If
        Next

        'Bundles
        For DireccionRed As Integer = 1 To 8
            equipo.PSetBundleEntrada(DireccionRed, ObjBundle.getBundleRx(DireccionRed), ok) ': WRITE TO MEM
        Next DireccionRed

        For DireccionRed As Integer = 1 To 4
            equipo.PSetBundleSalida(DireccionRed, ObjBundle.getBundleTx(DireccionRed), ok) ': WRITE TO MEM
        Next DireccionRed

        '**********************************
        'RX SubMap
        '**********************************
        For DireccionRed As Integer = 1 To 8
            For ContSub As Integer = 1 To 8
                If ObjBundle.getSubMapRx(DireccionRed, ContSub) = 0 Then
                    equipo.PSetRxSubMap(DireccionRed, ContSub, 0, ok)
                Else
                    ' Adds back the 32 that the read subtracts; a stored 0 is sent as 0 instead.
                    equipo.PSetRxSubMap(DireccionRed, ContSub, ObjBundle.getSubMapRx(DireccionRed, ContSub) + 32, ok)
                End If
            Next ContSub
        Next DireccionRed

        '**********************************
        'TXSubMap
        '**********************************
        For DireccionRed As Integer = 1 To 4
            For ContSub As Integer = 1 To 8
                equipo.PSetTxSubMap(DireccionRed, ContSub, ObjBundle.getSubMapTx(DireccionRed, ContSub), ok)
            Next
        Next

        ' seteamos vars de cada modulo
        eventHandlers.noiseParamChanged(1, 2)  ' noise white
        eventHandlers.noiseParamChanged(2, 2)  ' noise pink

        ton.setFreq(tonoMaster(3))  ' seteamos la frecuencia fija de 1000
        eventHandlers.tonoMasterParamChanged(1, 2)  ' seteamos la visualizacion
        eventHandlers.tonoMasterParamChanged(1, 3)

        For i As Integer = 1 To 8           ' 8 canales de entrada
            ' The same index 4 is used for each of the 8 channels, matching the tono slot that the
            ' read clears.
            eventHandlers.tonoParamChanged(1, i, 4)
        Next

    End Sub

    Private Function IsIpAddressValid(ByVal Address As String) As Boolean
        Dim ip As IPAddress = Nothing
        ' IPAddress.TryParse also accepts IPv6 text and shortened IPv4 forms such as a bare
        ' number, so those pass this check too.
        Return IPAddress.TryParse(Address, ip)
    End Function

    Private Sub equipo_CierreEntradaActivo(ByVal Cierre As Integer, ByVal Activo As Boolean) Handles equipo.CierreEntradaActivo
        ' Passes the closure number and its state to ObjMdlExpansion unchanged each time equipo
        ' raises the event.
        ObjMdlExpansion.RefrescaCierresAddres_Entrada(Cierre, Activo)
    End Sub

End Module
