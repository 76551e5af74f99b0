''' <summary>Values that must reach the unit or the file (preset file load, delay bypass, matrix presets).</summary>
Public Class ValoresTests
    Private ReadOnly unidad As UnidadDaltalix = Programa.Unidad

    Public Sub New()
        ' Only the program is started here; each test calls Conecta itself.
        Programa.Inicia()
    End Sub

    <Fact>
    Public Sub PresetArchivoEnviaCompresorYLimitadorEnPuntoFijo()
        Programa.Conecta()
        Dim archivo As String = IO.Path.Combine(Programa.Carpeta, "prueba.prt")
        Programa.UI(Sub()
                        ' autoAssign is off only while the values are set and saved; the Finally
                        ' turns it back on even if the save fails, so later tests find it on.
                        main2.autoAssign.Checked = False
                        compresor(1, 1) = -20 : compresor(1, 2) = 4 : compresor(1, 3) = 10 : compresor(1, 4) = 100 : compresor(1, 5) = 2
                        limitador(2, 1) = -10 : limitador(2, 2) = 8
                        outGains(3) = -7
                    End Sub)
        Try
            Programa.PulsaSinEsperar("Guardar Preset Archivo")
            ' Responde types the path into the dialog's TextBox (or its unlabelled ComboBox) and
            ' presses Save.
            Programa.Responde("Selección de Preset", archivo, "Save")
            Assert.True(Programa.Espera(Function() IO.File.Exists(archivo)))
        Finally
            Programa.UI(Sub()
                            ' The saved values are zeroed so the load must bring -20, -10 and -7
                            ' back from the file.
                            compresor(1, 1) = 0 : limitador(2, 1) = 0 : outGains(3) = 0
                            main2.autoAssign.Checked = True
                        End Sub)
        End Try
        Programa.PulsaSinEsperar("Cargar Preset Archivo")
        Programa.Responde("Selección de Preset", archivo, "Open")
        Assert.NotNull(Programa.CierraAviso())
        ' One register is polled until it arrives; the others are then read directly without
        ' polling.
        Assert.True(Programa.Llega(OID_Limiter_Ratio(2), CInt(aRatioPuntoFijo(8))))
        Assert.Equal(CInt(aThresHoldPuntoFijo(-20)), Programa.Registro(OID_Compressor_ThresHold(1)))
        Assert.Equal(CInt(aRatioPuntoFijo(4)), Programa.Registro(OID_Compressor_Ratio(1)))
        Assert.Equal(CInt(aAttackPuntoFijo(10)), Programa.Registro(OID_Compressor_Attack(1)))
        Assert.Equal(CInt(aReleasePuntoFijo(100)), Programa.Registro(OID_Compressor_Release(1)))
        Assert.Equal(CInt(aSoftKneePuntoFijo(2)), Programa.Registro(OID_Compressor_SoftKnee(1)))
        Assert.Equal(CInt(aThresHoldPuntoFijo(-10)), Programa.Registro(OID_Limiter_ThresHold(2)))
        Assert.Equal(CInt(aPV(-7)), Programa.Registro(OID_GananciaS(3)))
        Assert.Equal(-7, Programa.UI(Function() gno2.getLinController(3).Value))
        ' A value that is no number is skipped, and the ones after it still load.
        Dim texto As String = IO.File.ReadAllText(archivo)
        ' Everything before the first "|" becomes "x", so the first value is no number.
        IO.File.WriteAllText(archivo, "x" & texto.Substring(texto.IndexOf("|"c)))
        ' outGains(3) is zeroed so only the second load can restore -7.
        Programa.UI(Sub() outGains(3) = 0)
        Programa.PulsaSinEsperar("Cargar Preset Archivo")
        Programa.Responde("Selección de Preset", archivo, "Open")
        Assert.NotNull(Programa.CierraAviso())
        Assert.Equal(-7.0, Programa.UI(Function() outGains(3)))
    End Sub

    <Fact>
    Public Sub BypassDelDelayEnvia0YAlQuitarloReenviaElDelay()
        Programa.Conecta()
        Programa.Pulsa("S 1")
        Programa.UI(Sub() outControls(1).delay.setDelay(3))
        Assert.True(Programa.Llega(OID_Delay_Delay(1), 3))
        ' The search for "Bypass" starts from output form 1, not the main window; pressing it
        ' twice must send 0 and then the delay 3 again.
        Programa.Pulsa("Bypass", outControlForms(1))
        Assert.True(Programa.Llega(OID_Delay_Delay(1), 0))
        Programa.Pulsa("Bypass", outControlForms(1))
        Assert.True(Programa.Llega(OID_Delay_Delay(1), 3))
    End Sub

    <Fact>
    Public Sub PresetDeMatrizGuardadoSobreviveAlReinicio()
        Programa.Conecta()
        Programa.UI(Sub() mat2.getLine(5).Selection = 9)
        ' The unlabelled button with TabIndex 2, beside preset button "2", saves the current
        ' routing into preset 2.
        Programa.UI(Sub() Programa.Control(Of Button)("2").Parent.Controls.OfType(Of Button)().First(Function(b) b.Text = "" AndAlso b.TabIndex = 2).PerformClick())
        Programa.UI(Sub()
                        ' The value is spoiled to -1 before readAuxiliaryVariables, so only a
                        ' saved file can bring back 8.
                        matrixConfigs(2, 5) = -1
                        readAuxiliaryVariables()
                    End Sub)
        Assert.Equal(8, Programa.UI(Function() matrixConfigs(2, 5)))
        Assert.Equal(16, Programa.UI(Function() matrixConfigs(1, 16)))
    End Sub
End Class
