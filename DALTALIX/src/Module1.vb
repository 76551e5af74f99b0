' Holds the program-wide state of the DALTALIX control surface: fixed channel counts, the arrays
' that hold every channel's settings, and the popup forms and controls that display them.
' initialize builds the fonts, timers, forms and controls in order, marks the connection as
' disconnected, then loads routing presets and channel names from files in the working directory,
' creating and saving defaults when a file can't be read. The load and update routines copy values
' from the shared arrays into controls, so the arrays are the source and the controls show them.
' Numeric helpers compute meter levels, equalizer curves and color shades.
Imports System.IO
Module Module1
    Public panelSelected As Integer
    Public ok As Integer
    Public tempHMI As String
    'generales
    Public daltalixState As Integer   'incio inmediato, inicio numérico, pantalla de conexión, etc

    ''' <summary>
    ''' Arrays below are declared with these counts as upper bounds, so each has an unused element 0
    ''' and the code indexes channels from 1 to the count.
    ''' </summary>
    Public Const NUM_INPUTS As Integer = 8
    Public Const NUM_OUTPUTS As Integer = 8
    Public Const NUM_BANDS As Integer = 7
    Public Const NUM_MIXER_INPUTS As Integer = 16
    Public Const NUM_MIXERS As Integer = 4
    Public Const NUM_ROUTER_INPUTS As Integer = 22
    Public Const NUM_ROUTER_OUTPUTS As Integer = 16
    Public Const NUM_TONO_CANALS As Integer = 8
    Public Const NUM_DELAY_CANALS As Integer = 8
    Public Const NUM_RX_BUNDLES As Integer = 8
    Public Const NUM_TX_BUNDLES As Integer = 4
    Public Const NUM_CONFIGS As Integer = 4
    Public Const eqGainMin As Integer = -18
    Public Const eqGainMax As Integer = 12
    Public Const eqFreqMin As Integer = 20
    Public Const eqFreqMax As Integer = 20000
    Public Const eqBndwMin As Integer = 5
    Public Const eqBndwMax As Integer = 5000
    Public Const CENTRAL_HANDLER_RADIUS As Integer = 4
    Public Const SIDE_HANDLER_RADIUS As Integer = 3

    Public main2 As New GUI2
    'puertos de entrada y salida de terminal virtual HMI
    Public inControlForms(NUM_INPUTS) As PopupForm
    Public outControlForms(NUM_OUTPUTS) As PopupForm
    Public mixerControlForms(NUM_MIXERS) As PopupForm
    Public inControls(NUM_INPUTS) As inputControl
    Public outControls(NUM_OUTPUTS) As outputControl
    Public mixerControls(NUM_MIXERS) As mixer
    Public tonoControlForm As PopupForm
    Public bundlesControlForm As PopupForm
    Public noiseControlForm As PopupForm
    'variables de control y estado (envio y recepción)
    Public inGains(NUM_INPUTS) As Double
    Public outGains(NUM_OUTPUTS) As Double
    ''' <summary>
    ''' Stored one below the matrix line's Selection: updatePanels writes outputRouting(i) + 1, so a
    ''' stored 0 selects entry 1.
    ''' </summary>
    Public outputRouting(NUM_ROUTER_OUTPUTS) As Integer
    ''' <summary>
    ''' Indexed (channel, band 1..NUM_BANDS, parameter 1..3); each triple is passed in order to the
    ''' band's setParam.
    ''' </summary>
    Public inEq(NUM_INPUTS, NUM_BANDS, 3) As Double
    Public outEq(NUM_OUTPUTS, NUM_BANDS, 3) As Double
    ''' <summary>
    ''' Indexed (channel, parameter 1..6); only the first six parameter slots are copied to the
    ''' compressor control.
    ''' </summary>
    Public compresor(NUM_INPUTS, NUM_INPUTS) As Double
    Public limitador(NUM_OUTPUTS, NUM_OUTPUTS) As Double
    ''' <summary>
    ''' Slot 1 is the fader value, slot 2 nonzero mutes the input, slot 3 nonzero solos it.
    ''' </summary>
    Public mixerIns(NUM_MIXERS, NUM_MIXER_INPUTS, 3) As Double
    Public mixerOuts(NUM_MIXERS, 3) As Double
    ''' <summary>
    ''' For each output, slot 2 is the tone level and slot 4 nonzero mutes it; tonoMaster uses slot
    ''' 1 for level, 2 for mute and 3 for the value passed to setFreq.
    ''' </summary>
    Public tono(NUM_OUTPUTS, 4) As Double
    Public tonoMaster(3) As Double
    ''' <summary>
    ''' Slot 1 is passed to setDelay; slot 2 nonzero puts the delay in bypass.
    ''' </summary>
    Public delay(NUM_OUTPUTS, 2) As Double
    ''' <summary>
    ''' Slot 1 is the gain and slot 2 nonzero mutes the generator.
    ''' </summary>
    Public whiteNoise(2) As Double
    Public pinkNoise(2) As Double

    Public inVumetro(NUM_INPUTS) As Double
    Public outVumetro(NUM_OUTPUTS) As Double

    'alias virtuales (memoria)
    Public gni2 As panel
    Public gno2 As panel
    'rutas
    Public rsubmap(NUM_INPUTS) As Integer
    Public tsubmap(32) As Integer
    'configs para las matrices
    Public matrixConfigs(NUM_CONFIGS, NUM_ROUTER_OUTPUTS) As Integer
    Public cnf2 As matrixConfig2
    Public mat2 As routingMatrix2
    Public ton As generalTonoControl
    'controles virtuales de los textos
    Public namesForm As PopupForm         'ventana virtual para edicion de nombres
    ''' <summary>
    ''' Elements 0 to 22 hold the input names in the order used by showPanel's input-side numbers: 0
    ''' mute, 1-8 physical, 9-16 CobraNet, 17-20 mixers, 21-22 noise.
    ''' </summary>
    Public inputNames(22) As TextBox
    Public outputNames(32) As TextBox
    Public white As noiseControl
    Public pink As noiseControl
    'banderas de sistema
    Public saveNames As Boolean = True
    'banderas de Bundles
    Public setBundles As Boolean = True
    Public ObjBundle As bdlControl
    'objetos GUI físicos
    Public font1 As Font
    Public font2 As Font
    Public filePath As String = "DALTALIX.txt"
    Public ipbox As New System.Windows.Forms.TextBox

    Public mdlExpansionForm As PopupForm
    Public ObjMdlExpansion As mdlExpansionControl
    Public mdlExpansion As Boolean

    Public Sub initialize()
        ' With On Error Resume Next a failing step is skipped and the rest of the start-up
        ' sequence still runs.
        On Error Resume Next

        font1 = New Font("Comic Sand MS", 11, FontStyle.Regular, GraphicsUnit.Point)
        font2 = New Font("Comic Sand MS", 9, FontStyle.Bold, GraphicsUnit.Point)

        initializeTimers()
        initializeParameterValues()
        initializeNamesForm()
        initializeGUI2()
        initializeTono()
        initializeNoise()
        initializeBundleControls()
        initializeMdlExpansionControls()

        ' The starting state is set before the periodic connection check is switched on, so the
        ' check begins from disconnected.
        connectionState = ConnectionStates.disconnected
        timerCheckConnection.Enabled = True

        initializeNamesForm()
        initializeInputControl()
        initializeMixerControl()
        initializeOutputControl()

        main2.setState(ConnectionStates.disconnected)

        ipbox.Parent = main2
        ipbox.SetBounds(810 - 140, 10, 90, 20)
        ipbox.Text = "192.168.0.85"

        ' Runs after the initialize calls above because it writes into cnf2 and the name text
        ' boxes.
        readAuxiliaryVariables()
        main2.showPanels()
    End Sub

    ''' <summary>
    ''' Copies input channel i's gain, six compressor parameters and all equalizer band parameters
    ''' from the arrays into its popup control, then shows it; an out-of-range i only skips
    ''' statements because errors are ignored.
    ''' </summary>
    Sub loadInputPhysical(ByVal i As Integer)
        On Error Resume Next

        inControls(i).gainControl.Value = inGains(i)
        For j As Integer = 1 To 6
            inControls(i).compressor.setParam(j, compresor(i, j))
        Next

        For j As Integer = 1 To NUM_BANDS
            For k As Integer = 1 To 3
                inControls(i).equalizer.getBand(j).setParam(k, inEq(i, j, k))
            Next
        Next
        inControls(i).equalizer.chooseBand(0)
        inControls(i).show()

    End Sub

    ''' <summary>
    ''' Same pattern as loadInputPhysical for output i, adding the delay value and its bypass flag
    ''' and using the limiter in place of the compressor.
    ''' </summary>
    Sub loadOutputPhysical(ByVal i As Integer)
        On Error Resume Next

        outControls(i).gainControl.Value = outGains(i)

        outControls(i).delay.setDelay(delay(i, 1))
        If delay(i, 2) <> 0 Then
            outControls(i).delay.setBypass(True)
        Else
            outControls(i).delay.setBypass(False)
        End If

        For j As Integer = 1 To 6
            outControls(i).limiter.setParam(j, limitador(i, j))
        Next

        For j As Integer = 1 To NUM_BANDS
            For k As Integer = 1 To 3
                outControls(i).equalizer.getBand(j).setParam(k, outEq(i, j, k))
            Next
        Next
        outControls(i).equalizer.chooseBand(0)
        outControls(i).show()

    End Sub

    ''' <summary>
    ''' Pushes one mixer's sixteen input faders with their mute and solo flags, then its output
    ''' fader and mute, from mixerIns and mixerOuts.
    ''' </summary>
    Sub loadMixer(ByVal index As Integer)
        On Error Resume Next

        For j As Integer = 1 To NUM_MIXER_INPUTS
            mixerControls(index).getInController(j).Value = mixerIns(index, j, 1)
            If mixerIns(index, j, 2) <> 0 Then
                mixerControls(index).setInMute(j, True)
            Else
                mixerControls(index).setInMute(j, False)
            End If
            If mixerIns(index, j, 3) <> 0 Then
                mixerControls(index).setSolo(j, True)
            Else
                mixerControls(index).setSolo(j, False)
            End If
        Next
        mixerControls(index).getOutController().Value = mixerOuts(index, 1)
        If mixerOuts(index, 2) <> 0 Then
            mixerControls(index).setOutMute(True)
        Else
            mixerControls(index).setOutMute(False)
        End If
    End Sub

    ''' <summary>
    ''' Fills the main-window gain sliders of gni2 and gno2, which are separate from the sliders in
    ''' the popup channel forms.
    ''' </summary>
    Sub loadGains2()
        On Error Resume Next

        For j As Integer = 1 To NUM_INPUTS
            gni2.getLinController(j).Value = inGains(j)
        Next

        For j As Integer = 1 To NUM_OUTPUTS
            gno2.getLinController(j).Value = outGains(j)
        Next
    End Sub

    ''' <summary>
    ''' Enables every input and output slider on the main window; disabledGains2 undoes it.
    ''' </summary>
    Sub enabledGains2()
        On Error Resume Next

        For j As Integer = 1 To NUM_INPUTS
            gni2.getLinController(j).Enabled = True
        Next

        For j As Integer = 1 To NUM_OUTPUTS
            gno2.getLinController(j).Enabled = True
        Next
    End Sub

    Sub disabledGains2()
        On Error Resume Next

        For j As Integer = 1 To NUM_INPUTS
            gni2.getLinController(j).Enabled = False
        Next

        For j As Integer = 1 To NUM_OUTPUTS
            gno2.getLinController(j).Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' Toggles the popup addressed by index: 0 does nothing, -1 closes every popup, other numbers
    ''' map to a form; showing a form first refreshes it from the arrays so it opens with current
    ''' values.
    ''' </summary>
    Sub showPanel(ByVal index As Integer)
        On Error Resume Next

        If index = 0 Then Exit Sub

        ' Mapping with the shown counts: 1-8 input form i, 9-16 bundles, 17-20 mixer index-16, 21
        ' and 22 noise, 23-30 output index-22, 31-38 bundles, 40 tone, 41 bundles, 42 names; 39
        ' and higher numbers match no branch.
        If index = -1 Then
            For i As Integer = 1 To NUM_INPUTS
                inControlForms(i).Close()
            Next
            For i As Integer = 1 To NUM_OUTPUTS
                outControlForms(i).Close()
            Next
            bundlesControlForm.Close()
            For i As Integer = 1 To NUM_MIXERS
                mixerControlForms(i).Close()
            Next
            noiseControlForm.Close()
            tonoControlForm.Close()
            namesForm.Close()
        Else

            If index <= NUM_INPUTS Then
                If inControlForms(index).Visible = True Then
                    inControlForms(index).Visible = False
                    Exit Sub
                Else
                    updatePanel("inControl", index)
                    inControlForms(index).Visible = True
                    inControlForms(index).Focus()
                    Exit Sub
                End If

            ElseIf index > NUM_INPUTS And index <= 2 * NUM_INPUTS Then

                If bundlesControlForm.Visible = True Then
                    bundlesControlForm.Visible = False
                    Exit Sub
                Else
                    updatePanel("bundles", 0)
                    bundlesControlForm.Visible = True
                    bundlesControlForm.Focus()
                    Exit Sub
                End If

            ElseIf index > 2 * NUM_INPUTS And index <= 2 * NUM_INPUTS + NUM_MIXERS Then
                ' Example: index 19 is above 16 and at most 20, so mixer 19 - 16 = 3 is toggled.
                If mixerControlForms(index - 2 * NUM_INPUTS).Visible = True Then
                    mixerControlForms(index - 2 * NUM_INPUTS).Visible = False
                    Exit Sub
                Else
                    updatePanel("mixer", index - 2 * NUM_INPUTS)
                    mixerControlForms(index - 2 * NUM_INPUTS).Visible = True
                    mixerControlForms(index - 2 * NUM_INPUTS).Focus()
                    Exit Sub
                End If

            ElseIf index = 2 * NUM_INPUTS + NUM_MIXERS + 1 Then
                If noiseControlForm.Visible = True Then
                    noiseControlForm.Visible = False
                    Exit Sub
                Else
                    updatePanel("noise", 0)
                    noiseControlForm.Visible = True
                    noiseControlForm.Focus()
                    Exit Sub
                End If

            ElseIf index = NUM_ROUTER_INPUTS Then
                If noiseControlForm.Visible = True Then
                    noiseControlForm.Visible = False
                    Exit Sub
                Else
                    updatePanel("noise", 0)
                    noiseControlForm.Visible = True
                    noiseControlForm.Focus()
                    Exit Sub
                End If

            ElseIf index > NUM_ROUTER_INPUTS And index <= NUM_ROUTER_INPUTS + NUM_INPUTS Then
                ' Example: index 25 lies in 23..30, so output form 25 - 22 = 3 is toggled.
                If outControlForms(index - NUM_ROUTER_INPUTS).Visible = True Then
                    outControlForms(index - NUM_ROUTER_INPUTS).Visible = False
                    Exit Sub
                Else
                    updatePanel("outControl", index - NUM_ROUTER_INPUTS)
                    outControlForms(index - NUM_ROUTER_INPUTS).Visible = True
                    outControlForms(index - NUM_ROUTER_INPUTS).Focus()
                    Exit Sub
                End If

            ElseIf index > NUM_ROUTER_INPUTS + NUM_INPUTS And index <= NUM_ROUTER_INPUTS + 2 * NUM_INPUTS Then
                If bundlesControlForm.Visible = True Then
                    bundlesControlForm.Visible = False
                    Exit Sub
                Else
                    updatePanel("bundles", 0)
                    bundlesControlForm.Visible = True
                    bundlesControlForm.Focus()
                    Exit Sub
                End If

            ElseIf index = NUM_ROUTER_INPUTS + 2 * NUM_INPUTS + 2 Then
                If tonoControlForm.Visible = True Then
                    tonoControlForm.Visible = False
                    Exit Sub
                Else
                    updatePanel("tono", 0)
                    tonoControlForm.Visible = True
                    tonoControlForm.Focus()
                    Exit Sub
                End If

            ElseIf index = NUM_ROUTER_INPUTS + 2 * NUM_INPUTS + 3 Then
                If bundlesControlForm.Visible = True Then
                    bundlesControlForm.Visible = False
                    Exit Sub
                Else
                    updatePanel("bundles", 0)
                    bundlesControlForm.Visible = True
                    bundlesControlForm.Focus()
                    Exit Sub
                End If

            ElseIf index = NUM_ROUTER_INPUTS + 2 * NUM_INPUTS + 4 Then
                If namesForm.Visible = True Then
                    namesForm.Visible = False
                    Exit Sub
                Else
                    ' The names form is shown without updatePanel because its text boxes keep
                    ' their own text.
                    namesForm.Visible = True
                    namesForm.Focus()
                    Exit Sub
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the main sliders, then only the input, output and mixer forms that are visible;
    ''' hidden ones get their values when showPanel next opens them. Noise, tone and routing
    ''' controls are refreshed every time.
    ''' </summary>
    Sub updatePanels()
        On Error Resume Next

        updatePanels2()

        For i = 1 To NUM_INPUTS
            If inControlForms(i).Visible = True Then
                loadInputPhysical(i)
            End If
        Next

        For i = 1 To NUM_OUTPUTS
            If outControlForms(i).Visible = True Then
                loadOutputPhysical(i)
            End If
        Next

        For i = 1 To NUM_MIXERS
            If mixerControlForms(i).Visible = True Then
                loadMixer(i)
            End If
        Next

        ' A muted generator keeps the gain its control already had; the gain is only written when
        ' the mute flag is zero.
        If whiteNoise(2) <> 0 Then
            white.setMute(True)
        Else
            white.setGain(whiteNoise(1))
            white.setMute(False)
        End If
        If pinkNoise(2) <> 0 Then
            pink.setMute(True)
        Else
            pink.setGain(pinkNoise(1))
            pink.setMute(False)
        End If

        For i As Integer = 1 To NUM_OUTPUTS
            ' As with noise, a muted tone channel's level control is left untouched and only the
            ' mute state changes.
            If tono(i, 4) <> 0 Then
                ton.getTonoControl(i).setTonoMute(True)
            Else
                ton.getTonoControl(i).setTonoMute(False)
                ton.getTonoControl(i).getTonoController.Value = tono(i, 2)
            End If

        Next

        If tonoMaster(2) <> 0 Then
            ton.setMasterMute(True)
        Else
            ton.setMasterMute(False)
            ton.getMasterControl().Value = tonoMaster(1)
        End If
        ' The frequency is applied whether or not the master is muted.
        ton.setFreq(tonoMaster(3))

        For i As Integer = 1 To NUM_ROUTER_OUTPUTS
            mat2.getLine(i).Selection = outputRouting(i) + 1
        Next

    End Sub

    Sub updatePanels2()
        On Error Resume Next
        loadGains2()
    End Sub

    ''' <summary>
    ''' Refreshes one control group chosen by type; "inControlGain" and "outControlGain" touch only
    ''' the popup gain slider, "inGain" and "outGain" only the main-window slider, and an unknown
    ''' type does nothing.
    ''' </summary>
    Sub updatePanel(ByVal type As String, ByVal index As Integer)
        On Error Resume Next

        Select Case type
            Case "inControl"
                loadInputPhysical(index)
            Case "inControlGain"
                inControls(index).gainControl.Value = inGains(index)
            Case "outControl"
                loadOutputPhysical(index)
            Case "outControlGain"
                outControls(index).gainControl.Value = outGains(index)
            Case "mixer"
                loadMixer(index)
            Case "bundles" 'por el momento no tiene panel de control
            Case "noise"
                If whiteNoise(2) <> 0 Then
                    white.setMute(True)
                Else
                    white.setGain(whiteNoise(1))
                    white.setMute(False)
                End If
                If pinkNoise(2) <> 0 Then
                    pink.setMute(True)
                Else
                    pink.setGain(pinkNoise(1))
                    pink.setMute(False)
                End If
                'configuradores Tono
            Case "tono"
                For i As Integer = 1 To NUM_OUTPUTS
                    If tono(i, 4) <> 0 Then
                        ton.getTonoControl(i).setTonoMute(True)
                    Else
                        ton.getTonoControl(i).setTonoMute(False)
                        ton.getTonoControl(i).getTonoController.Value = tono(i, 2)
                    End If
                Next

                If tonoMaster(2) <> 0 Then
                    ton.setMasterMute(True)
                Else
                    ton.setMasterMute(False)
                    ton.getMasterControl().Value = tonoMaster(1)
                End If
                ton.setFreq(tonoMaster(3))
                'gains
            Case "inGain"
                gni2.getLinController(index).Value = inGains(index)
            Case "outGain"
                gno2.getLinController(index).Value = outGains(index)
        End Select

    End Sub
    'funciones auxiliares para maximizar rendimiento
    'primera funcion tipo S para implementar vumetro
    Public Function vumetroFunc(ByVal x As Double) As Double
        On Error Resume Next
        Dim y As Double
        ' Logistic curve from 0 to 100 with its midpoint at x = -12.5: x = -12.5 gives 50, x = 0
        ' gives 100 / (1 + e^-2.5), about 92.4, and x = -25 gives about 7.6.
        y = 100 / (1 + Math.Exp(-2.5 - x / 5))
        vumetroFunc = y
    End Function
    'ecualizador no lineal (BW medido en octavas)
    Public Function equalizadorFunc(ByVal gain As Double, ByVal centralFreq As Double, ByVal BW As Double, ByVal freq As Double)
        On Error Resume Next
        Dim num As Double 'numerador
        Dim denC As Double 'constante del denominador
        Dim den As Double 'denominador
        Dim func As Double 'funcion
        Dim K As Double 'ganancia
        Dim Q As Double     'factor de calidad
        ' Gain in dB becomes a power ratio: 6 dB gives K of about 3.98 and 0 dB gives K = 1, which
        ' makes func 1 and the result 0 dB at every frequency.
        K = 10 ^ (gain / 10)
        ' BW is taken in thousandths of an octave: BW = 1000 is one octave, so Q = 2 and Q + 1/Q -
        ' 2 = 0.5.
        BW = BW / 1000
        Q = 2 ^ BW
        denC = 3 * centralFreq ^ 2 * (Q + 1 / Q - 2)
        num = Math.Sqrt(denC / (K + 2 * Math.Sqrt(K)))
        ' At freq = centralFreq the last three terms cancel (3f² - 6f² + 3f²), leaving den = num²,
        ' so func = K and the function returns exactly the gain in dB.
        den = num ^ 2 + 3 * freq ^ 2 - 6 * centralFreq ^ 2 + 3 * centralFreq ^ 4 / freq ^ 2
        func = (K - 1) * num / (Math.Sqrt(den)) + 1
        equalizadorFunc = 10 * Math.Log10(func)
    End Function

    ''' <summary>
    ''' Solves f^4 + secondOrder·f² + fo^4 = 0 as a quadratic in f² and returns the larger root's
    ''' square root; halfDbFreq2 returns the smaller one. The two roots multiply to fo², so they sit
    ''' symmetrically around fo on a log scale, and am = 0 makes both equal fo.
    ''' </summary>
    Public Function halfDbFreq1(ByVal am As Double, ByVal fo As Double) As Double
        On Error Resume Next
        Dim secondOrder As Double
        Dim constant As Double
        Dim squareRoot As Double

        secondOrder = -2 * fo ^ 2 - am ^ 2 / 3
        constant = fo ^ 4
        squareRoot = secondOrder ^ 2 - 4 * constant
        halfDbFreq1 = Math.Sqrt((-secondOrder + Math.Sqrt(squareRoot)) / 2)

    End Function

    Public Function halfDbFreq2(ByVal am As Double, ByVal fo As Double) As Double
        On Error Resume Next
        Dim secondOrder As Double
        Dim constant As Double
        Dim squareRoot As Double

        secondOrder = -2 * fo ^ 2 - am ^ 2 / 3
        constant = fo ^ 4
        squareRoot = secondOrder ^ 2 - 4 * constant
        halfDbFreq2 = Math.Sqrt((-secondOrder - Math.Sqrt(squareRoot)) / 2)

    End Function

    Public Sub readAuxiliaryVariables()
        Try
            Dim fileName As String = ".\matrixconfig.txt"
            ' Reads NUM_CONFIGS × NUM_ROUTER_OUTPUTS Int32 values in preset-major order; a missing
            ' or short file raises an error and the Catch replaces every preset, including entries
            ' already read.
            Using binaryReader As BinaryReader = New BinaryReader(File.OpenRead(fileName))
                For i As Integer = 1 To NUM_CONFIGS
                    For j As Integer = 1 To NUM_ROUTER_OUTPUTS
                        matrixConfigs(i, j) = binaryReader.ReadInt32()
                    Next
                Next
            End Using
        Catch ex As Exception
            ' Defaults: config 1 maps output j to j, config 2 reverses it (output 1 gets 16),
            ' config 3 sets every output to 0 and config 4 sets every output to 1. These defaults
            ' are written to the file, so a later store of one config keeps the other three.
            For j As Integer = 1 To NUM_ROUTER_OUTPUTS
                matrixConfigs(1, j) = j
                matrixConfigs(2, j) = NUM_ROUTER_OUTPUTS - j + 1
                matrixConfigs(3, j) = 0
                matrixConfigs(4, j) = 1
            Next
            For i As Integer = 1 To NUM_CONFIGS
                save("matrixconfig", i, 0, 0)
            Next
        End Try

        ' Runs after either the file read or the defaults, so cnf2 always gets the final contents
        ' of matrixConfigs.
        For i As Integer = 1 To NUM_CONFIGS
            For j As Integer = 1 To NUM_ROUTER_OUTPUTS
                cnf2.setConfig(i, j, matrixConfigs(i, j))
            Next
        Next

        Try
            Dim nameFileName As String = ".\inNames.txt"  'este archivo se usará para guarder los nombres editados
            saveNames = False
            ' Reads 23 lines into inputNames 0..22; a shorter file raises no error, since ReadLine
            ' then returns Nothing and the remaining boxes become empty.
            Using SReader As StreamReader = New StreamReader(nameFileName)
                For k As Integer = 0 To 22
                    inputNames(k).Text = SReader.ReadLine
                Next
            End Using
        Catch ex As Exception
            inputNames(0).Text = "MUTE" 'extremadamente necesario


            For i As Integer = 1 To 8
                inputNames(i).Text = "FÍSICA " & i
                inputNames(i + 8).Text = "COBRANET " & i
            Next

            For i As Integer = 1 To 4
                inputNames(i + 16).Text = "MEZCLADOR " & i
            Next

            inputNames(21).Text = "R.ROSA"
            inputNames(22).Text = "R.BLANCO"

            ' Writes the defaults back so the next start finds the file.
            save("inNames", 0, 0, 0)

        End Try
        saveNames = True

        Try
            Dim nameFileName As String = ".\outNames.txt"  'este archivo se usará para guarder los nombres editados
            saveNames = False
            Using SReader As StreamReader = New StreamReader(nameFileName)
                ' Only output names 1 to 16 are read or defaulted, the physical and CobraNet
                ' outputs; higher elements of outputNames are left as they are.
                For i As Integer = 1 To 16
                    outputNames(i).Text = SReader.ReadLine
                Next
            End Using
        Catch ex As Exception
            For i As Integer = 1 To 8
                outputNames(i).Text = "Física " & i
                outputNames(i + 8).Text = "CobraNet " & i
            Next
            save("outNames", 0, 0, 0)
        End Try
        saveNames = True

    End Sub

    Public Function darker(ByVal initial As Color, ByVal level As Double) As Color
        On Error Resume Next
        ' Divides each channel, alpha included, by 1 + level/10: level 10 halves them, so R = 200
        ' becomes 100, and level 0 returns the color unchanged.
        darker = Color.FromArgb(CInt(initial.A / (1 + level / 10)), CInt(initial.R / (1 + level / 10)), CInt(initial.G / (1 + level / 10)), CInt(initial.B / (1 + level / 10)))
    End Function

    Public Function lighter(ByVal initial As Color, ByVal level As Double) As Color
        On Error Resume Next
        ' Moves each channel, alpha included, toward 255 by the same factor: level 10 takes R =
        ' 100 to 255 - 155/2 = 177.5, which CInt rounds to 178.
        lighter = Color.FromArgb(CInt(255 - (255 - initial.A) / (1 + level / 10)), CInt(255 - (255 - initial.R) / (1 + level / 10)), CInt(255 - (255 - initial.G) / (1 + level / 10)), CInt(255 - (255 - initial.B) / (1 + level / 10)))
    End Function

    ''' <summary>
    ''' Returns True as soon as any input of the given mixer has a nonzero solo slot in mixerIns,
    ''' and False when none has.
    ''' </summary>
    Public Function anySoloMixer(ByVal mixer As Integer) As Boolean

        On Error Resume Next
        Dim result As Boolean = False

        For i As Integer = 1 To NUM_MIXER_INPUTS
            If mixerIns(mixer, i, 3) <> 0 Then
                Return True
            End If
        Next
        Return False

    End Function

End Module
