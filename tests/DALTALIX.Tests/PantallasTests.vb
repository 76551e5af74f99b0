''' <summary>Each screen's job reaches the stand-in, through the handlers the program wires.</summary>
Public Class PantallasTests
    ''' <summary>
    ''' The same unit instance that Programa starts once, shared by every test class; tests do not
    ''' run in parallel, so each test sees whatever registers and commands earlier tests left.
    ''' </summary>
    Private ReadOnly unidad As UnidadDaltalix = Programa.Unidad

    Public Sub New()
        ' Conecta starts the program only on its first call, and types the address and presses
        ' Conectar only when the status is not already "Activo", so each test begins connected
        ' with the initial read of values finished.
        Programa.Conecta()
    End Sub

    <Fact>
    Public Sub FaderesPrincipalesDeEntradaYSalida()
        ' Escribe refreshes the fader, types the number into its box and raises Enter, all on the
        ' UI thread; Llega then polls the unit's register from the test thread for up to 5
        ' seconds.
        Programa.Escribe(Programa.UI(Function() gni2.getLinController(3)), -5)
        ' The expected register value comes from the program's own aPV, so this checks the wiring
        ' and the channel index rather than the conversion itself.
        Assert.True(Programa.Llega(OID_GananciaE(3), CInt(aPV(-5))))
        Programa.Escribe(Programa.UI(Function() gno2.getLinController(6)), 2)
        Assert.True(Programa.Llega(OID_GananciaS(6), CInt(aPV(2))))
        ' A box left holding no number shows the fader's value again.
        Dim fader As NewController = Programa.UI(Function() gno2.getLinController(6))
        ' valText is private to the fader; Campo reads it by reflection, trying the plain name
        ' first and then the underscore backing field of a WithEvents member.
        Dim caja As NumericTextBox = Programa.Campo(Of NumericTextBox)(fader, "valText")
        Programa.UI(Sub()
                        ' "-," holds a sign and a separator but no digit, so it cannot be read as
                        ' a number.
                        caja.Text = "-,"
                        ' The protected OnLostFocus is raised in the same UI call as the text
                        ' change, so the handler sees the bad text before any other message runs.
                        GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(caja, {EventArgs.Empty})
                    End Sub)
        ' Expected text is the fader's Value followed by "dB", so for -5 on this fader the box
        ' must show "-5dB" again.
        Assert.Equal(Programa.UI(Function() fader.Value & "dB"), Programa.UI(Function() caja.Text))
    End Sub

    <Fact>
    Public Sub PanelDeEntradaGananciaEcualizadorYCompresor()
        ' Pulsa clicks the main-window button whose visible text is "E 2", which must show input
        ' panel 2.
        Programa.Pulsa("E 2")
        Assert.True(Programa.UI(Function() inControlForms(2).Visible))
        ' A value written in the panel's fader must reach register OID_GananciaE(2) and also move
        ' input fader 2 of the main window, checked on the next lines.
        Programa.Escribe(Programa.UI(Function() inControls(2).gainControl), -8)
        Assert.True(Programa.Llega(OID_GananciaE(2), CInt(aPV(-8))))
        Assert.Equal(-8, Programa.UI(Function() gni2.getLinController(2).Value))
        ' Band 3 of input 2's equalizer; its frequency, gain and bandwidth boxes are private
        ' fields reached through Campo.
        Dim banda As bandControl = Programa.UI(Function() inControls(2).equalizer.getBand(3))
        ' Setting Value raises the control's own change event, the same one the program's handler
        ' listens to, so no typing is needed.
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown)(banda, "freqControl").Value = 2500)
        Assert.True(Programa.Llega(OID_EntradaEqFrequencia(2, 3), CInt(aFreqPuntoFijo(2500))))
        Programa.Escribe(Programa.Campo(Of NewController)(banda, "gainControl"), 6)
        Assert.True(Programa.Llega(OID_EntradaEqGanancia(2, 3), CInt(aPV(6))))
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown)(banda, "bndwControl").Value = 1.5D)
        ' The expected value is built from 1500 for the 1.5 entered, together with the frequency
        ' 2500 and gain 6 set above, so this check depends on those two earlier steps.
        Assert.True(Programa.Llega(OID_EntradaEqBandwidth(2, 3), CInt(aBndwPuntoFijo(1500, 2500, 6))))
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown)(inControls(2).compressor, "thresControl").Value = -15)
        Assert.True(Programa.Llega(OID_Compressor_ThresHold(2), CInt(aThresHoldPuntoFijo(-15))))
    End Sub

    <Fact>
    Public Sub PanelDeSalidaEcualizadorLimitadorYDelay()
        ' "S 4" opens output panel 4; the equalizer, limiter and delay below all belong to that
        ' output.
        Programa.Pulsa("S 4")
        Dim banda As bandControl = Programa.UI(Function() outControls(4).equalizer.getBand(1))
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown)(banda, "freqControl").Value = 300)
        Assert.True(Programa.Llega(OID_SalidaEqFrequencia(4, 1), CInt(aFreqPuntoFijo(300))))
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown)(outControls(4).limiter, "ratioControl").Value = 6)
        Assert.True(Programa.Llega(OID_Limiter_Ratio(4), CInt(aRatioPuntoFijo(6))))
        ' setDelay is called directly, and the register must hold the raw 2 with no conversion.
        Programa.UI(Sub() outControls(4).delay.setDelay(2))
        Assert.True(Programa.Llega(OID_Delay_Delay(4), 2))
    End Sub

    <Fact>
    Public Sub MatrizDeRutadoGuardaUnoMenosQueLaSeleccion()
        Programa.UI(Sub() mat2.getLine(7).Selection = 4)
        Assert.True(Programa.Llega(OID_Router(7), 3))
        ' Repainting a line reuses its header labels: the window gains no controls.
        Dim controles As Integer = Programa.UI(Function() main2.Controls.Count)
        ' Three repaints in a row, so labels added on each repaint would make the count grow every
        ' time.
        For i As Integer = 1 To 3
            Programa.UI(Sub() mat2.getLine(7).Refresh())
        Next
        Assert.Equal(controles, Programa.UI(Function() main2.Controls.Count))
    End Sub

    <Fact>
    Public Sub PresetDeMatrizAplicaSuRutado()
        Programa.Pulsa("2")
        Assert.True(Programa.Llega(OID_Router(1), Programa.UI(Function() matrixConfigs(2, 1))))
        ' Every one of the 16 outputs is checked, both on screen and in the unit.
        For salida As Integer = 1 To 16
            Assert.Equal(Programa.UI(Function() matrixConfigs(2, salida)) + 1, Programa.UI(Function() mat2.getLine(salida).Selection))
            Assert.True(Programa.Llega(OID_Router(salida), Programa.UI(Function() matrixConfigs(2, salida))))
        Next
    End Sub

    <Fact>
    Public Sub TonoCanalMaestroYFrecuencia()
        Programa.Pulsa("Tono")
        Dim canal As tonoControl = Programa.UI(Function() ton.getTonoControl(3))
        Programa.Escribe(Programa.UI(Function() canal.getTonoController), -20)
        Assert.True(Programa.Llega(OID_Tono_Gain(3, 2), CInt(aLevelTonoPuntoFijo(-20))))
        ' PulsaActivo clicks the inner "butt" Button of the activeButton kept in tonoMuteButton; a
        ' muted channel sends the level for -100.
        Programa.PulsaActivo(canal, "tonoMuteButton")
        Assert.True(Programa.Llega(OID_Tono_Gain(3, 2), CInt(aLevelTonoPuntoFijo(-100))))
        Programa.Escribe(Programa.UI(Function() canal.getTonoController), -10)
        ' The fixed pause gives any send time to arrive; the register must still hold the muted
        ' level, since a fader moved while muted must not reach the unit.
        Threading.Thread.Sleep(200)
        Assert.Equal(CInt(aLevelTonoPuntoFijo(-100)), Programa.Registro(OID_Tono_Gain(3, 2)))
        ' Lifting the mute sends the fader's latest value, -10, not the -20 it held before the
        ' mute.
        Programa.PulsaActivo(canal, "tonoMuteButton")
        Assert.True(Programa.Llega(OID_Tono_Gain(3, 2), CInt(aLevelTonoPuntoFijo(-10))))
        Programa.Escribe(Programa.UI(Function() ton.getMasterControl), 6)
        Assert.True(Programa.Llega(OID_GananciaTono(), aLevelTonoMasterPuntoFijo(6)))
        ' The master mute toggles, so two presses must send the muted level and then restore 6.
        Programa.PulsaActivo(ton, "masterMute")
        Assert.True(Programa.Llega(OID_GananciaTono(), aLevelTonoMasterPuntoFijo(-100)))
        Programa.PulsaActivo(ton, "masterMute")
        Assert.True(Programa.Llega(OID_GananciaTono(), aLevelTonoMasterPuntoFijo(6)))
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown)(ton, "freqControl").Value = 440)
        Assert.True(Programa.Llega(OID_FrecuenciaTono(), CInt(aFreqTonoPuntoFijo(440))))
    End Sub

    <Fact>
    Public Sub GeneradorDeRuidoBlancoYRosa()
        Programa.Pulsa("G. Ruido")
        ' The same steps run for white and then pink; the OID and expected level are chosen by
        ' reference identity with white.
        For Each ruido As noiseControl In {white, pink}
            Dim oid As String = If(ruido Is white, OID_White_Noise(), OID_Pink_Noise())
            Dim nivel As Integer = If(ruido Is white, CInt(aWhiteNoisePuntoFijo(-30)), CInt(aPinkNoisePuntoFijo(-30)))
            ' The level is kept while muted and sent when the mute is lifted.
            If Programa.UI(Function() ruido.getMute) Then Programa.PulsaActivo(ruido, "mute")
            Programa.Escribe(Programa.Campo(Of NewController)(ruido, "gain"), -30)
            Assert.True(Programa.Llega(oid, nivel))
            Programa.PulsaActivo(ruido, "mute")
            ' For noise, the mute sends 0 rather than a converted -100 level.
            Assert.True(Programa.Llega(oid, 0))
        Next
    End Sub

    <Fact>
    Public Sub BundlesYSubmaps()
        Programa.Pulsa("Bundles")
        ' The panel's own title shows beside the window's name.
        Assert.Equal(2, Programa.UI(Function() bundlesControlForm.Controls.OfType(Of Label)().Count(Function(l) l.Text = "Control Bundles")))
        ' nupBundleRx is an array of boxes indexed by bundle; the number entered reaches
        ' OID_rxBundle(2) unconverted.
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown())(ObjBundle, "nupBundleRx")(2).Value = 1234)
        Assert.True(Programa.Llega(OID_rxBundle(2), 1234))
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown())(ObjBundle, "nupBundleTx")(3).Value = 77)
        Assert.True(Programa.Llega(OID_txBundle(3), 77))
        ' This submap is checked through the named register rxSubMap2B7, and the expected value is
        ' 37, not the 5 entered.
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown(,))(ObjBundle, "nupSubMapRx")(7, 2).Value = 5)
        Assert.True(Programa.Llega(rxSubMap2B7, 37))
        ' The transmit submap at (1, 6) sends the 4 entered unchanged.
        Programa.UI(Sub() Programa.Campo(Of NumericUpDown(,))(ObjBundle, "nupSubMapTx")(1, 6).Value = 4)
        Assert.True(Programa.Llega(OID_txSubMap(1, 6), 4))
    End Sub

    <Fact>
    Public Sub EtiquetasCambianLaMatrizYSeGuardan()
        Programa.Pulsa("Etiquetas")
        Programa.UI(Sub()
                        ' Both names are set in one UI call; their change handlers must update the
                        ' matrix and write the name files.
                        inputNames(3).Text = "MICRO"
                        outputNames(2).Text = "SALA"
                    End Sub)
        Assert.Equal("MICRO", Programa.UI(Function() Programa.Campo(Of Label())(mat2.getLine(9), "labs")(4).Text))
        Assert.Equal("SALA", Programa.UI(Function() mat2.getLine(2).Title))
        ' ReadAllLines is zero-based: input 3 is at index 3 of inNames.txt but output 2 is at
        ' index 1 of outNames.txt. Carpeta is the working folder Inicia made current, so the
        ' program's relative files land there.
        Assert.Equal("MICRO", IO.File.ReadAllLines(IO.Path.Combine(Programa.Carpeta, "inNames.txt"))(3))
        Assert.Equal("SALA", IO.File.ReadAllLines(IO.Path.Combine(Programa.Carpeta, "outNames.txt"))(1))
        ' readAuxiliaryVariables reloads from those files, so the names must survive a reload.
        Programa.UI(Sub() readAuxiliaryVariables())
        Assert.Equal("MICRO", Programa.UI(Function() inputNames(3).Text))
        Assert.Equal("SALA", Programa.UI(Function() mat2.getLine(2).Title))
    End Sub
End Class

''' <summary>The expansion module screen (M. Expansión) and the unit's own commands.</summary>
Public Class ModuloYEquipoTests
    Private ReadOnly unidad As UnidadDaltalix = Programa.Unidad

    Public Sub New()
        Programa.Conecta()
    End Sub

    ''' <summary>
    ''' Programa.Control walks the expansion form's controls recursively and skips a hidden control
    ''' unless its parent is hidden too.
    ''' </summary>
    Private Function Casilla(ByVal texto As String) As CheckBox
        Return Programa.UI(Function() Programa.Control(Of CheckBox)(texto, mdlExpansionForm))
    End Function

    ''' <summary>
    ''' Several buttons share a text, one per closure; the closure number is matched against
    ''' TabIndex. First throws if none matches.
    ''' </summary>
    Private Function Boton(ByVal texto As String, ByVal cierre As Integer) As Button
        Return Programa.UI(Function() mdlExpansionForm.Controls.OfType(Of Button)().First(Function(b) b.Text = texto AndAlso b.TabIndex = cierre))
    End Function

    <Fact>
    Public Sub CierresConfiguracionYEstadoEnVivo()
        Programa.Pulsa("M. Expansión")
        ' Cumple polls the unit's state from the test thread for up to 5 seconds.
        Programa.UI(Sub() Boton("Entrada / Salida", 4).PerformClick())
        Assert.True(Programa.Cumple(Function() unidad.CierreSalida(4)))
        Programa.UI(Sub() Boton("N. Alto / N. Bajo", 4).PerformClick())
        Assert.True(Programa.Cumple(Function() unidad.CierreAlto(4)))
        Dim estado As Label = Programa.UI(Function() Programa.Campo(Of Label())(ObjMdlExpansion, "lblStatusCierres")(6))
        ' The unit's live state changes outside the program; Espera polls the label on the UI
        ' thread for up to 10 seconds until the program shows it.
        unidad.CierreActivo(6) = True
        Assert.True(Programa.Espera(Function() estado.Text = "Activo"))
        unidad.CierreActivo(6) = False
        Assert.True(Programa.Espera(Function() estado.Text = "Desactivo"))
    End Sub

    <Fact>
    Public Sub AmplificadorAtenuador24VYRs485()
        Programa.Pulsa("M. Expansión")
        Dim casillas() As String = {"Monitor del Sistema", "Atenuadores", "Comunicaciones RS-485"}
        For Each texto As String In casillas
            Programa.Clic(Casilla(texto))
        Next
        Assert.True(Programa.Cumple(Function() unidad.Amplificador AndAlso unidad.Atenuador24V AndAlso unidad.Rs485))
        ' The check boxes toggle, so clicking each again must clear all three flags.
        For Each texto As String In casillas
            Programa.Clic(Casilla(texto))
        Next
        Assert.True(Programa.Cumple(Function() Not unidad.Amplificador AndAlso Not unidad.Atenuador24V AndAlso Not unidad.Rs485))
    End Sub

    <Fact>
    Public Sub MicrofonosAutomaticosAtenuadoresYParametrosAvanzados()
        Programa.Pulsa("M. Expansión")
        ' Local microphone control A1 must turn closure 2 into an output and leave closure 3 as it
        ' is not.
        Programa.Clic(Casilla("Control local de micrófonos A1"))
        Assert.True(Programa.Cumple(Function() unidad.MicrofonosAutomaticos AndAlso unidad.CierreSalida(2) AndAlso Not unidad.CierreSalida(3)))
        Programa.Clic(Casilla("Atenuador pulsación micrófono A1"))
        Assert.True(Programa.Cumple(Function() unidad.Atenuadores))
        Programa.Clic(Casilla("Configuración Microfonos Avan."))
        Assert.True(Programa.Cumple(Function() unidad.MicrofonosAvanzados))
        ' The button opens a modal dialog, so the click is queued with BeginInvoke; a direct click
        ' would block this UI call until the dialog closed.
        Programa.UI(Sub() mdlExpansionForm.BeginInvoke(Sub() Boton("Param. Mic. Avan.", 2).PerformClick()))
        Dim ventana As Form = Programa.Dialogo("Parametros de configuración Cierre: 2")
        Assert.NotNull(ventana)
        Programa.UI(Sub()
                        ' Boxes are keyed by TabIndex: 0 to 3 hold general fields and 4 to 19 hold
                        ' one per output.
                        Dim cajas = ventana.Controls.OfType(Of TextBox)().ToDictionary(Function(t) t.TabIndex)
                        cajas(0).Text = "3" : cajas(1).Text = "1" : cajas(2).Text = "7" : cajas(3).Text = "5"
                        For salida As Integer = 1 To 16
                            ' Output 2 gets 9 and the other fifteen outputs get 255.
                            cajas(3 + salida).Text = If(salida = 2, "9", "255")
                        Next
                        Programa.Control(Of CheckBox)("Activo", ventana).Checked = True
                        Programa.Control(Of Button)("Aceptar", ventana).PerformClick()
                    End Sub)
        ' Only the start of the stored list is compared.
        Assert.True(Programa.Cumple(Function() unidad.ParamMicAvan(2).StartsWith("1,3,1,0,5,7,255,9,255")))
        ' The popup read the unit again: closure 2, an output, keeps its state button locked by A1.
        Assert.False(Programa.UI(Function() Programa.Campo(Of Button())(ObjMdlExpansion, "cmdStatusCierres")(2).Enabled))
        ' The three options are cleared in the reverse of the order they were set.
        Programa.Clic(Casilla("Configuración Microfonos Avan."))
        Programa.Clic(Casilla("Atenuador pulsación micrófono A1"))
        Programa.Clic(Casilla("Control local de micrófonos A1"))
        Assert.True(Programa.Cumple(Function() Not unidad.MicrofonosAutomaticos AndAlso Not unidad.Atenuadores AndAlso Not unidad.MicrofonosAvanzados))
    End Sub

    <Fact>
    Public Sub GrabarPresetYValoresPorDefectoConContrasena()
        Programa.Pulsa("Grabar Preset DALTALIX")
        ' Comandos lists each command the unit received; "Grabar Preset DALTALIX" must send at
        ' least one G1@.
        Assert.True(Programa.Cumple(Function() unidad.Comandos("G1@").Count > 0))
        SoloConContrasena("Cargar V. por defecto al DALTALIX", "1234", "G0@")
        ' The unit now holds its defaults: connecting again reads them, as the user would.
        Programa.Pulsa("Desconectar")
        Programa.Conecta()
    End Sub

    <Fact>
    Public Sub ReseteaConContrasenaVuelveADesconectado()
        SoloConContrasena("Resetea DALTALIX", "0000", "R@")
        Assert.True(Programa.Espera(Function() main2.infoLabel.Text = "Desconectado"))
    End Sub

    ''' <summary>A wrong password is refused with a notice and sends nothing; the right one sends the command once.</summary>
    Private Sub SoloConContrasena(ByVal boton As String, ByVal mala As String, ByVal comando As String)
        ' ConContrasena clicks without waiting because the button opens a modal input box, then
        ' types the text into it and presses OK.
        Programa.ConContrasena(boton, mala)
        Assert.Equal("DALTALIX Equalizer", Programa.CierraAviso())
        ' The fixed pause lets a wrongly sent command arrive before the emptiness check.
        Threading.Thread.Sleep(300)
        Assert.Empty(unidad.Comandos(comando))
        Programa.ConContrasena(boton, "8375")
        ' Exactly one command: the refused attempt must have added none.
        Assert.True(Programa.Cumple(Function() unidad.Comandos(comando).Count = 1))
    End Sub
End Class
