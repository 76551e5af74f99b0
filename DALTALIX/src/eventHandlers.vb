''' <summary>
''' Event handlers that carry a change made in the control windows into shared state, the device and
''' the saved settings. Most of them read the new value from a control into a module-level array
''' such as inGains, tono, compresor or mixerIns. They send it through an equipo setter only while
''' main2.autoAssign is checked, and call save with a key only while main2.autoSave is checked. For
''' tones, delay and mixer outputs, the mute or bypass flag is kept as 1 or 0 in the same array:
''' while it is set, value changes are stored but not sent, and clearing it resends the stored
''' value. Most handlers run under On Error Resume Next, and those from EstadoCierreChange to
''' ConfiguraParamMicAvan check the status the device returns and report a failure in a message box.
''' </summary>
Module eventHandlers
    ''' <summary>
    ''' i picks the direction: 1 takes input gain j from the gni2 slider, 2 takes output gain j from
    ''' the gno2 slider, and any other value does nothing. The array is written first, so the panel
    ''' refresh, the device send and the save all see the new value.
    ''' </summary>
    Sub gainChanged(ByVal i As Integer, ByVal j As Integer)
        On Error Resume Next
        If i = 1 Then
            inGains(j) = gni2.getLinController(j).Value

            ' The per-channel panel is refreshed only while its form is open; a closed form picks
            ' the value up from inGains later.
            If inControlForms(j).Visible Then
                updatePanel("inControlGain", j)
            End If
            If main2.autoAssign.Checked = True Then
                ' ok is passed along but not checked, so a failed send still goes on to the save
                ' below.
                equipo.PSetGananciaCFE(j, inGains(j), ok)
            End If

            If main2.autoSave.Checked = True Then
                save("inGain", j, 0, 0)
            End If
        End If
        If i = 2 Then
            outGains(j) = gno2.getLinController(j).Value
            If outControlForms(j).Visible Then
                updatePanel("outControlGain", j)
            End If

            If main2.autoAssign.Checked = True Then
                equipo.PSetGananciaCFS(j, outGains(j), ok)

            End If

            If main2.autoSave.Checked = True Then
                save("outGain", j, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only i = 1 is handled. The matrix line's selection is stored one lower before it is sent,
    ''' e.g. Selection 3 stores and sends 2 for output j.
    ''' </summary>
    Sub routingChanged(ByVal i As Integer, ByVal j As Integer)
        On Error Resume Next
        If i = 1 Then
            outputRouting(j) = mat2.getLine(j).Selection - 1
            If main2.autoAssign.Checked = True Then
                equipo.PSetSalida(j, outputRouting(j), ok)

            End If
            If main2.autoSave.Checked = True Then
                save("routing", j, 0, 0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' param 2 takes the channel's tone level and param 4 its mute, with tono(canal, 2) holding the
    ''' level and tono(canal, 4) the mute flag. param 1 changes nothing, but the save at the end
    ''' runs for every param value.
    ''' </summary>
    Sub tonoParamChanged(ByVal index As Integer, ByVal canal As Integer, ByVal param As Integer)
        On Error Resume Next
        If param = 1 Then
            'nothing dude
        ElseIf param = 2 Then
            tono(canal, 2) = ton.getTonoControl(canal).getTonoController.Value
            If main2.autoAssign.Checked = True Then
                ' While the channel is muted, a new level is only stored; the unmute branch below
                ' sends it.
                If tono(canal, 4) Then

                Else
                    equipo.PSetTono(canal, tono(canal, 2), ok)

                End If

            End If

        ElseIf param = 4 Then
            If ton.getTonoControl(canal).getTonoMute = True Then

                tono(canal, 4) = 1
                If main2.autoAssign.Checked = True Then
                    ' Mute is sent as a level of -100 rather than as a separate flag, so the
                    ' stored level in tono(canal, 2) is kept for unmuting.
                    equipo.PSetTono(canal, -100, ok)

                End If

            Else
                tono(canal, 4) = 0
                If main2.autoAssign.Checked = True Then
                    equipo.PSetTono(canal, tono(canal, 2), ok)

                End If

            End If


        End If
        If main2.autoSave.Checked = True Then
            save("tono", canal, param, 0)
        End If
    End Sub
    ''' <summary>
    ''' param is also the tonoMaster index: 1 is the master level, 2 the mute flag and 3 the
    ''' frequency. Mute works like the channel tone, sending -100 and resending the stored level on
    ''' unmute. The frequency is sent whatever the mute state.
    ''' </summary>
    Sub tonoMasterParamChanged(ByVal index As Integer, ByVal param As Integer)
        On Error Resume Next
        If param = 1 Then
            tonoMaster(param) = ton.getMasterControl.Value
            If main2.autoAssign.Checked = True Then
                If tonoMaster(2) Then

                Else
                    equipo.PSetTonoMaster(tonoMaster(1), ok)

                End If

            End If

        ElseIf param = 2 Then
            If ton.getMasterMute Then
                tonoMaster(param) = 1

                If main2.autoAssign.Checked = True Then
                    equipo.PSetTonoMaster(-100, ok)

                End If

            Else
                tonoMaster(param) = 0
                If main2.autoAssign.Checked = True Then
                    equipo.PSetTonoMaster(tonoMaster(1), ok)

                End If

            End If



        ElseIf param = 3 Then
            tonoMaster(param) = ton.getFreq
            If main2.autoAssign.Checked = True Then
                equipo.PSetTonoFrec(tonoMaster(3), ok)

            End If

        End If
        If main2.autoSave.Checked = True Then
            save("tonoMaster", param, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' delay(canal, 1) holds the delay time and delay(canal, 2) the bypass flag;
    ''' OID_Delay_Delay(canal) gives the DSP address for both sends.
    ''' </summary>
    Sub delayParamChanged(ByVal canal As Integer, ByVal param As Integer)
        On Error Resume Next
        If param = 1 Then
            delay(canal, param) = outControls(canal).delay.getDelay
            If main2.autoAssign.Checked = True Then
                tempHMI = OID_Delay_Delay(canal)
                ' While bypass is set, a new delay time is only stored; clearing bypass below
                ' sends it.
                If delay(canal, 2) Then

                Else
                    equipo.PSetDatoDSP(tempHMI, delay(canal, 1), ok)

                End If

            End If
        ElseIf param = 2 Then
            If outControls(canal).delay.getBypass Then
                ' Bypass sends 0, as setAll does while the flag is set.
                delay(canal, param) = 1
                If main2.autoAssign.Checked = True Then equipo.PSetDatoDSP(OID_Delay_Delay(canal), 0, ok)
            Else
                delay(canal, param) = 0
                If main2.autoAssign.Checked = True Then
                    tempHMI = OID_Delay_Delay(canal)
                    equipo.PSetDatoDSP(tempHMI, delay(canal, 1), ok)

                End If


            End If
        End If
        If main2.autoSave.Checked = True Then
            save("delay", canal, param, 0)
        End If
    End Sub
    ''' <summary>
    ''' index 1 is white noise and index 2 pink noise. Both the mute state and the gain are read on
    ''' every call, whichever one changed, so the arrays always match the control.
    ''' </summary>
    Sub noiseParamChanged(ByVal index As Integer, ByVal param As Integer)
        On Error Resume Next
        If index = 1 Then

            'white NOISE

            If white.getMute Then
                whiteNoise(2) = 1
            Else
                whiteNoise(2) = 0
            End If
            whiteNoise(1) = white.getGain

            If main2.autoAssign.Checked = True Then
                tempHMI = OID_White_Noise()
                ' Mute is sent as 0 on the same address. Otherwise the gain goes through the
                ' fixed-point conversion for that noise type.
                If whiteNoise(2) = 1 Then
                    equipo.PSetDatoDSP(tempHMI, 0, ok)
                Else
                    equipo.PSetDatoDSP(tempHMI, aWhiteNoisePuntoFijo(whiteNoise(1)), ok)
                End If
            End If

        ElseIf index = 2 Then
            'pink noise
            If pink.getMute Then
                pinkNoise(2) = 1
            Else
                pinkNoise(2) = 0
            End If
            pinkNoise(1) = pink.getGain
            If main2.autoAssign.Checked = True Then
                tempHMI = OID_Pink_Noise()
                If pinkNoise(2) = 1 Then
                    equipo.PSetDatoDSP(tempHMI, 0, ok)
                Else
                    equipo.PSetDatoDSP(tempHMI, aPinkNoisePuntoFijo(pinkNoise(1)), ok)
                End If
            End If

        End If

        If main2.autoSave.Checked = True Then
            save("noise", index, 0, 0)
        End If

    End Sub

    ''' <summary>
    ''' Unlike most handlers here this has no error trap, so an exception from equipo reaches the
    ''' caller.
    ''' </summary>
    Sub SubMapChanged(ByVal Rx As Boolean, ByVal Bundle As Integer, ByVal Canal As Integer, ByVal Value As Integer)
        If Rx Then
            ' Receive values above 0 are shifted by 32 before sending, e.g. 5 goes out as 37,
            ' while 0 is sent unchanged. Transmit values are never shifted.
            If Value > 0 Then
                Value = Value + 32
            End If
            equipo.PSetRxSubMap(Bundle, Canal, Value, ok)
        Else
            equipo.PSetTxSubMap(Bundle, Canal, Value, ok)

        End If

    End Sub

    ''' <summary>
    ''' Rx selects the input-bundle setter; otherwise the output-bundle setter is used. No error
    ''' trap here either.
    ''' </summary>
    Sub BundleChanged(ByVal Rx As Boolean, ByVal Bundle As Integer, ByVal Value As Integer)

        If Rx Then
            equipo.PSetBundleEntrada(Bundle, Value, ok)
        Else
            equipo.PSetBundleSalida(Bundle, Value, ok)
        End If

    End Sub

    Sub EstadoCierreChange(ByVal Indice As Integer, ByVal Estado As Boolean)
        On Error Resume Next
        ' Valor starts at 0, so the message shows unless the call sets it to 1.
        Dim Valor As Integer

        equipo.PSetCierre(Indice, Estado, Valor)

        ' This status is compared with the literal 1, while the handlers below compare with
        ' equipo.OK.
        If Valor <> 1 Then
            MsgBox("Fallo de comunicacion", MsgBoxStyle.OkOnly)
        End If

    End Sub

    Sub ConfiguraCierreChange(ByVal Indice As Integer, ByVal Direccion As Boolean, ByVal Nivel As Boolean)
        On Error Resume Next
        Dim Valor As Integer

        equipo.PSetConfigCierres(Indice, Direccion, Nivel, Valor)

        If Valor <> 1 Then
            MsgBox("Fallo de comunicacion", MsgBoxStyle.OkOnly)
        End If

    End Sub

    Sub MonitorSistemaChange(ByVal Valor As Boolean)
        On Error Resume Next
        Dim OK2 As Integer

        equipo.PSetAmplificador(Valor, OK2)
        ' OK2 starts at 0 and is reported as a failure whenever it differs from equipo.OK.
        If OK2 <> equipo.OK Then
            MsgBox("Fallo de Comunición", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
        End If

    End Sub

    Sub Atenuador24VChange(ByVal Valor As Boolean)
        On Error Resume Next
        Dim OK2 As Integer

        equipo.PSetAtenuador24V(Valor, OK2)
        If OK2 <> equipo.OK Then
            MsgBox("Fallo de Comunición", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
        End If
    End Sub

    Sub Comunicaciones485Change(ByVal Valor As Boolean)
        On Error Resume Next
        Dim OK2 As Integer

        equipo.PSetComunicaciones485(Valor, OK2)
        If OK2 <> equipo.OK Then
            MsgBox("Fallo de comunicación", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
        End If
    End Sub

    ''' <summary>
    ''' Turns automatic microphone management on or off. Only when the device accepts the change and
    ''' Valor is True are closures 1 to 16 reset and mirrored in the expansion GUI. The GUI lock is
    ''' then set to Valor.
    ''' </summary>
    Sub ConfiguraMicA1Change(ByVal Valor As Boolean)
        On Error Resume Next
        Dim OK As Integer
        Dim Estado As mdlExpansionControl.tCierre
        ' i starts at 16 so that when the loop is skipped (Valor False) the check at the end still
        ' passes and the GUI is unlocked.
        Dim i As Integer = 16

        equipo.PSetConfigGestionAutomaticaMicrofonos(Valor, OK)

        If OK <> equipo.OK Then
            MsgBox("Fallo de comunicación", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
            ' A refused change leaves the closures and the GUI lock untouched.
            Exit Sub
        Else
            If Valor Then


                For i = 1 To 16 Step 1


                    ' i Mod 2 is nonzero for odd i and converts to True: e.g. i = 3 gets Direccion
                    ' False and i = 4 gets True.
                    If i Mod 2 Then
                        Estado.Direccion = False
                    Else
                        Estado.Direccion = True
                    End If

                    Estado.Trigger = False
                    Estado.Estado = False

                    ' Trigger goes in the Nivel position, so every closure is set to low level. OK
                    ' is overwritten by each call.
                    equipo.PSetConfigCierres(i, Estado.Direccion, Estado.Trigger, OK)

                    If OK <> equipo.OK Then
                        MsgBox("Fallo de comunicación", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
                        Exit For
                    End If

                    ' The GUI copy is updated only after the device accepted that closure.
                    ObjMdlExpansion.updateCierre(i, Estado)
                Next i

            End If
        End If

        ' A full loop leaves i at 17, and a skipped loop leaves it at 16, so both lock the GUI.
        ' Exit For at closure 1 to 15 leaves i below 16 and the lock is skipped; a failure on
        ' closure 16 still locks it.
        If i >= 16 Then
            ObjMdlExpansion.BloqueaGUICierres(Valor)
        End If

    End Sub

    Sub ConfiguraConfAtenuadoresChange(ByVal Valor As Boolean)
        On Error Resume Next
        Dim OK As Integer

        equipo.PSetConfigAtenuadores(Valor, OK)

        If OK <> equipo.OK Then
            MsgBox("Fallo de comunicación.", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
        End If
    End Sub

    ''' <summary>
    ''' The GUI is switched before the device call, so it shows Valor even when the device reports a
    ''' failure.
    ''' </summary>
    Sub ConfiguraEnableMicAvanChange(ByVal Valor As Boolean)
        On Error Resume Next
        Dim OK As Integer

        ObjMdlExpansion.EnableParamMicAvan(Valor)

        equipo.PSetEnableMicAvan(Valor, OK)

        If OK <> equipo.OK Then
            MsgBox("Fallo de comunicación.", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
        End If
    End Sub

    ''' <summary>
    ''' Unlike ConfiguraEnableMicAvanChange, the GUI copy is updated only after the device reports
    ''' OK, with the same arguments that were sent.
    ''' </summary>
    Sub ConfiguraParamMicAvan(ByVal idCierre As Integer, ByVal enableC As Boolean, ByVal aten As Boolean, ByVal entr As Integer, ByVal pri As Integer, ByVal cierreS As Integer, ByVal subMapC As Integer, ByVal salidaC() As Integer)
        On Error Resume Next
        Dim OK As Integer

        equipo.PSetParamMicAvan(idCierre, enableC, aten, entr, pri, cierreS, subMapC, salidaC, OK)

        If OK <> equipo.OK Then
            MsgBox("Fallo de comunicación.", MsgBoxStyle.Information, "Fabrikam Sonido S.A.")
            Exit Sub
        End If

        ObjMdlExpansion.updateParamMicAvan(idCierre, enableC, aten, entr, pri, cierreS, subMapC, salidaC)

    End Sub

#Region "daltalix2"
    ''' <summary>
    ''' The channel index comes from the sender's TabIndex through late binding. The panel is always
    ''' refreshed here. The same inGains slot, setter and save key are used as in gainChanged, so
    ''' both paths stay in step.
    ''' </summary>
    Sub gainChanged2in(ByVal sender As Object)
        On Error Resume Next
        Dim i As Integer = sender.tabindex
        inGains(i) = inControls(i).gainControl.Value
        updatePanel("inGain", i)
        If main2.autoAssign.Checked = True Then
            equipo.PSetGananciaCFE(i, inGains(i), ok)
        End If
        If main2.autoSave.Checked = True Then
            save("inGain", i, 0, 0)
        End If
    End Sub
    Sub gainChanged2out(ByVal sender As Object)
        On Error Resume Next
        Dim i As Integer = sender.tabindex
        outGains(i) = outControls(i).gainControl.Value
        updatePanel("outGain", i)
        If main2.autoAssign.Checked = True Then
            equipo.PSetGananciaCFS(i, outGains(i), ok)
        End If
        If main2.autoSave.Checked = True Then
            save("outGain", i, 0, 0)
        End If
    End Sub
    ''' <summary>
    ''' param 1 to 6 selects threshold, ratio, attack, release, soft knee and bypass. Each is
    ''' converted to fixed point by its own function before sending, except bypass, which is sent as
    ''' stored.
    ''' </summary>
    Sub compressorParameterChanged2(ByVal comp As Integer, ByVal param As Integer)
        On Error Resume Next

        compresor(comp, param) = inControls(comp).compressor.getParam(param)
        If main2.autoAssign.Checked = True Then
            Dim Datofijo As Double
            Select Case param
                Case 1
                    tempHMI = OID_Compressor_ThresHold(comp)
                    Datofijo = aThresHoldPuntoFijo(compresor(comp, param))

                Case 2
                    tempHMI = OID_Compressor_Ratio(comp)
                    Datofijo = aRatioPuntoFijo(compresor(comp, param))
                Case 3
                    tempHMI = OID_Compressor_Attack(comp)
                    Datofijo = aAttackPuntoFijo(compresor(comp, param))
                Case 4
                    tempHMI = OID_Compressor_Release(comp)
                    Datofijo = aReleasePuntoFijo(compresor(comp, param))
                Case 5
                    tempHMI = OID_Compressor_SoftKnee(comp)
                    Datofijo = aSoftKneePuntoFijo(compresor(comp, param))
                Case 6
                    tempHMI = OID_Compressor_Bypass(comp)
                    Datofijo = compresor(comp, param)

                ' An unknown param is stored, then the handler leaves before sending and saving.
                ' That happens only while autoAssign is checked; otherwise the save still runs.
                Case Else
                    Exit Sub

            End Select
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)

        End If
        If main2.autoSave.Checked = True Then
            save("compresor", comp, param, 0)
        End If
    End Sub
    ''' <summary>
    ''' Same mapping as the compressor handler, and it shares its fixed-point conversion functions,
    ''' but it reads and writes the output-side limiter.
    ''' </summary>
    Sub limiterParameterChanged2(ByVal lim As Integer, ByVal param As Integer)
        On Error Resume Next

        limitador(lim, param) = outControls(lim).limiter.getParam(param)
        If main2.autoAssign.Checked = True Then
            Dim Datofijo As Double
            Select Case param
                Case 1
                    tempHMI = OID_Limiter_ThresHold(lim)
                    Datofijo = aThresHoldPuntoFijo(limitador(lim, param))

                Case 2
                    tempHMI = OID_Limiter_Ratio(lim)
                    Datofijo = aRatioPuntoFijo(limitador(lim, param))
                Case 3
                    tempHMI = OID_Limiter_Attack(lim)
                    Datofijo = aAttackPuntoFijo(limitador(lim, param))
                Case 4
                    tempHMI = OID_Limiter_Release(lim)
                    Datofijo = aReleasePuntoFijo(limitador(lim, param))
                Case 5
                    tempHMI = OID_Limiter_SoftKnee(lim)
                    Datofijo = aSoftKneePuntoFijo(limitador(lim, param))
                Case 6
                    tempHMI = OID_Limiter_Bypass(lim)
                    Datofijo = limitador(lim, param)

                Case Else
                    Exit Sub
            End Select
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)

        End If
        If main2.autoSave.Checked = True Then
            save("limitador", lim, param, 0)
        End If
    End Sub
    ''' <summary>
    ''' Every call reads all three values of the band (gain, frequency, bandwidth) and sends each,
    ''' whichever one changed. Gain and frequency are stored first because the bandwidth conversion
    ''' takes all three.
    ''' </summary>
    Sub eqParameterChanged2in(ByVal eq As Integer, ByVal band As Integer, ByVal param As String)
        On Error Resume Next
        inEq(eq, band, 1) = inControls(eq).equalizer.getBand(band).getGain
        Dim Datofijo As Double

        If main2.autoAssign.Checked = True Then
            tempHMI = OID_EntradaEqGanancia(eq, band)
            Datofijo = aPV(inEq(eq, band, 1))
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)


        End If
        inEq(eq, band, 2) = inControls(eq).equalizer.getBand(band).getFreq

        If main2.autoAssign.Checked = True Then
            tempHMI = OID_EntradaEqFrequencia(eq, band)
            Datofijo = aFreqPuntoFijo(inEq(eq, band, 2))
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)

        End If
        inEq(eq, band, 3) = inControls(eq).equalizer.getBand(band).getBndw
        If main2.autoAssign.Checked = True Then
            tempHMI = OID_EntradaEqBandwidth(eq, band)
            Datofijo = aBndwPuntoFijo(inEq(eq, band, 3), inEq(eq, band, 2), inEq(eq, band, 1))
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)

        End If
        ' The three values are saved as separate entries, with the last argument selecting gain,
        ' frequency or bandwidth.
        If main2.autoSave.Checked = True Then
            save("inEq", eq, band, 1)
            save("inEq", eq, band, 2)
            save("inEq", eq, band, 3)
        End If
    End Sub
    ''' <summary>
    ''' Mirrors eqParameterChanged2in for the output equalizers, using the output addresses and the
    ''' outEq array.
    ''' </summary>
    Sub eqParameterChanged2out(ByVal eq As Integer, ByVal band As Integer, ByVal param As String)
        On Error Resume Next

        outEq(eq, band, 1) = outControls(eq).equalizer.getBand(band).getGain
        Dim Datofijo As Double

        If main2.autoAssign.Checked = True Then
            tempHMI = OID_SalidaEqGanancia(eq, band)
            Datofijo = aPV(outEq(eq, band, 1))
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)

        End If

        outEq(eq, band, 2) = outControls(eq).equalizer.getBand(band).getFreq
        If main2.autoAssign.Checked = True Then
            tempHMI = OID_SalidaEqFrequencia(eq, band)
            Datofijo = aFreqPuntoFijo(outEq(eq, band, 2))
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)

        End If

        outEq(eq, band, 3) = outControls(eq).equalizer.getBand(band).getBndw
        If main2.autoAssign.Checked = True Then
            tempHMI = OID_SalidaEqBandwidth(eq, band)
            Datofijo = aBndwPuntoFijo(outEq(eq, band, 3), outEq(eq, band, 2), outEq(eq, band, 1))
            equipo.PSetDatoDSP(tempHMI, Datofijo, ok)

        End If

        If main2.autoSave.Checked = True Then
            save("outEq", eq, band, 1)
            save("outEq", eq, band, 2)
            save("outEq", eq, band, 3)
        End If
    End Sub

    ''' <summary>
    ''' param 1 is the input gain, 2 its mute and 3 its solo, all stored in mixerIns. Only this
    ''' input's DSP gain is sent: the input gain times the output gain, e.g. 0.5 × 0.8 = 0.4.
    ''' </summary>
    Sub mixerInParamChanged2(ByVal mixer As Integer, ByVal input As Integer, ByVal param As Integer)
        On Error Resume Next

        If param = 1 Then
            mixerIns(mixer, input, param) = mixerControls(mixer).getInController(input).Value
        ElseIf param = 2 Then
            If mixerControls(mixer).getInMute(input) Then
                mixerIns(mixer, input, param) = 1
            Else
                mixerIns(mixer, input, param) = 0
            End If
        ElseIf param = 3 Then
            If mixerControls(mixer).getSolo(input) Then
                mixerIns(mixer, input, param) = 1
            Else
                mixerIns(mixer, input, param) = 0
            End If
        End If
        If main2.autoAssign.Checked = True Then
            tempHMI = OID_Mixer_Gain(mixer, input)
            ' 0 is sent if the input or the mixer output is muted, or if any input of this mixer
            ' is soloed and this one is not.
            If CBool(mixerIns(mixer, input, 2)) Or CBool(mixerOuts(mixer, 2)) Or (anySoloMixer(mixer) And CLng(mixerIns(mixer, input, 3)) = 0) Then
                equipo.PSetDatoDSP(tempHMI, 0, ok)
            Else
                equipo.PSetDatoDSP(tempHMI, mixerIns(mixer, input, 1) * mixerOuts(mixer, 1), ok)
            End If

        End If
        If main2.autoSave.Checked = True Then
            save("mixerIn", mixer, input, param)
        End If

    End Sub
    Sub mixerOutParamChanged2(ByVal mixer As Integer, ByVal param As Integer)
        On Error Resume Next

        If param = 1 Then
            ' The loop covers inputs 1 to 16, so each mixer is addressed as having 16 inputs.
            mixerOuts(mixer, param) = mixerControls(mixer).getOutController.Value
            If main2.autoAssign.Checked = True Then
                ' While the output is muted, gain changes are stored only. Unmuting resends all 16
                ' products. A muted input, or one left out by a solo, stays at 0.
                If mixerOuts(mixer, 2) Then
                Else
                    For i As Integer = 1 To 16
                        tempHMI = OID_Mixer_Gain(mixer, i)

                        equipo.PSetDatoDSP(tempHMI, If(CBool(mixerIns(mixer, i, 2)) Or (anySoloMixer(mixer) And CLng(mixerIns(mixer, i, 3)) = 0), 0, mixerIns(mixer, i, 1) * mixerOuts(mixer, 1)), ok)
                    Next


                End If
            End If

        ElseIf param = 2 Then
            ' Muting the output writes 0 to all 16 input gains; the stored input values are kept
            ' for unmuting.
            If mixerControls(mixer).getOutMute Then
                mixerOuts(mixer, param) = 1
                For i As Integer = 1 To 16
                    tempHMI = OID_Mixer_Gain(mixer, i)

                    equipo.PSetDatoDSP(tempHMI, 0, ok)
                Next

            Else
                mixerOuts(mixer, param) = 0
                For i As Integer = 1 To 16
                    tempHMI = OID_Mixer_Gain(mixer, i)


                    ' Unmuting resends the product, keeping muted and non-soloed inputs at 0.
                    equipo.PSetDatoDSP(tempHMI, If(CBool(mixerIns(mixer, i, 2)) Or (anySoloMixer(mixer) And CLng(mixerIns(mixer, i, 3)) = 0), 0, mixerIns(mixer, i, 1) * mixerOuts(mixer, 1)), ok)
                Next


            End If
        End If
        If main2.autoSave.Checked Then
            ' The param goes in the fourth argument, with 0 as the input position.
            save("mixerOut", mixer, 0, param)
        End If

    End Sub
    ''' <summary>
    ''' Copies all 16 entries of one matrix configuration from cnf2 and always saves it, with no
    ''' autoSave check. Nothing is sent to the device.
    ''' </summary>
    Sub matrixConfigChanged2(ByVal index As Integer, ByVal config As Integer)
        On Error Resume Next
        For i As Integer = 1 To 16
            matrixConfigs(config, i) = cnf2.getConfig(config, i)
        Next
        save("matrixconfig", config, 0, 0)
    End Sub
    ''' <summary>
    ''' TabIndex is taken as zero-based, so input TabIndex 0 renames choice 1 in each of the 16
    ''' matrix lines' lists.
    ''' </summary>
    Sub inputNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        For i As Integer = 1 To 16

            mat2.getLine(i).setName(sender.tabindex + 1, sender.text)

        Next
        ' Names are saved only while saveNames is set.
        If saveNames Then
            save("inNames", 0, 0, 0)
        End If

    End Sub
    Sub outputNameChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' Here TabIndex is used directly as the matrix line number, with no +1 as for inputs.
        mat2.getLine(sender.tabindex).Title = sender.text
        If saveNames Then
            save("outNames", 0, 0, 0)
        End If

    End Sub
    ''' <summary>
    ''' TabIndex 1 to 8 opens panels 1 to 8, and 9 to 16 opens panels 23 to 30, e.g. 9 opens 23. Any
    ''' other index is ignored.
    ''' </summary>
    Sub controlChosen(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next

        Dim i As Integer = sender.tabindex
        If i > 0 And i <= 8 Then
            showPanel(i)
        ElseIf i > 8 And i <= 16 Then
            showPanel(i + 14)

        End If

    End Sub

#End Region

End Module
