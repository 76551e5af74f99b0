Public Class ArranqueYConexionTests
    Public Sub New()
        Programa.Inicia()
    End Sub

    <Fact>
    Public Sub ArrancaConNombresPorDefectoYDesconectado()
        Assert.Equal("Desconectado", Programa.EstadoAlArrancar)
        Assert.True(Programa.ConectarAlArrancar)
        Assert.Equal("FÍSICA 1", Programa.UI(Function() inputNames(1).Text))
        Assert.Equal("R.BLANCO", Programa.UI(Function() inputNames(22).Text))
        Assert.Equal("Física 1", Programa.UI(Function() outputNames(1).Text))
        ' ReadAllLines is zero-based, so index 15 is the sixteenth line of outNames.txt.
        Assert.Equal("CobraNet 8", IO.File.ReadAllLines(IO.Path.Combine(Programa.Carpeta, "outNames.txt"))(15))
        Assert.Equal(23, IO.File.ReadAllLines(IO.Path.Combine(Programa.Carpeta, "inNames.txt")).Length)
    End Sub

    <Fact>
    Public Sub PanelesMuestranLosValoresConLosQueSeCrean()
        Programa.UI(Sub()
                        Dim ventana As New PopupForm
                        ' Built as inputControl, modChParam and eqControl build them.
                        Dim compresor As New compresorControl(1, 0, 0, ventana, 0, 2, 10, 100, 6, False)
                        Dim limitador As New limitadorControl(1, 200, 0, ventana, 0, 2, 10, 100, 6, False)
                        For Each panel As Object In {compresor, limitador}
                            ' The four numbers before False in both constructors (2, 10, 100, 6)
                            ' are what the ratio, attack, release and soft-knee boxes must show;
                            ' the two panels differ only in their second argument.
                            Assert.Equal(2D, Programa.Campo(Of NumericUpDown)(panel, "ratioControl").Value)
                            Assert.Equal(10D, Programa.Campo(Of NumericUpDown)(panel, "attackControl").Value)
                            Assert.Equal(100D, Programa.Campo(Of NumericUpDown)(panel, "releaseControl").Value)
                            Assert.Equal(6D, Programa.Campo(Of NumericUpDown)(panel, "softKneeControl").Value)
                        Next
                        Dim banda As bandControl = New eqControl(1, 0, 300, ventana, 400, 200).getBand(3)
                        Assert.Equal(1000D, Programa.Campo(Of NumericUpDown)(banda, "freqControl").Value)
                        Assert.Equal(0.1D, Programa.Campo(Of NumericUpDown)(banda, "bndwControl").Value)
                        ventana.Dispose()
                    End Sub)
    End Sub

    <Fact>
    Public Sub IpNoValidaLoDiceYNoEnviaNada()
        If Programa.Estado() <> "Desconectado" Then Programa.Pulsa("Desconectar")
        Dim sondeos As Integer = Programa.Unidad.Comandos("e").Count
        Dim estado As String = Programa.Estado()
        Programa.UI(Sub() ipbox.Text = "300.1.2.3")
        ' The click is queued with BeginInvoke, so the UI call returns at once and the test thread
        ' can find and close the validation dialog while the click handler is still showing it.
        Programa.UI(Sub() main2.BeginInvoke(Sub() Programa.Control(Of Button)("Conectar").PerformClick()))
        Dim aviso As Form = Programa.Dialogo("Validación de IP")
        Assert.NotNull(aviso)
        Programa.UI(Sub() aviso.Close())
        Threading.Thread.Sleep(1000)
        Assert.Equal(sondeos, Programa.Unidad.Comandos("e").Count)
        Assert.Equal(estado, Programa.Estado())
    End Sub
End Class

Public Class ConexionTests
    Private ReadOnly unidad As UnidadDaltalix = Programa.Unidad

    Public Sub New()
        Programa.Inicia()
    End Sub

    ''' <summary>
    ''' Brings the window to Desconectado and waits until the label shows it, so the next Conecta
    ''' starts from nothing.
    ''' </summary>
    Private Sub Desconecta()
        Programa.Inicia()
        If Programa.Estado() <> "Desconectado" Then Programa.Pulsa("Desconectar")
        Assert.True(Programa.Espera(Function() main2.infoLabel.Text = "Desconectado"))
    End Sub

    <Fact>
    Public Sub ConectarLlegaAActivoConLosValoresDelEquipo()
        Desconecta()
        ' The OID strings are hex register addresses, so preloading them makes the -6 and 4 reach
        ' the sliders only through the unit's f replies.
        unidad.Registro(Convert.ToInt32(OID_GananciaE(2), 16)) = CInt(aPV(-6))
        unidad.Registro(Convert.ToInt32(OID_GananciaS(5), 16)) = CInt(aPV(4))
        Dim estados As New List(Of String)
        ' Records every infoLabel text while Conecta runs; the exact sequence checked below rules
        ' out a skipped or repeated state.
        Dim registra As EventHandler = Sub() estados.Add(main2.infoLabel.Text)
        Programa.UI(Sub() AddHandler main2.infoLabel.TextChanged, registra)
        Programa.Conecta()
        Programa.UI(Sub() RemoveHandler main2.infoLabel.TextChanged, registra)
        Assert.Equal({"Conectando", "Sincronizando", "Activo"}, estados.ToArray())
        Assert.Equal(-6, Programa.UI(Function() gni2.getLinController(2).Value))
        Assert.Equal(4, Programa.UI(Function() gno2.getLinController(5).Value))
        Assert.True(Programa.UI(Function() Programa.Control(Of Button)("M. Expansión").Enabled))
        Assert.False(Programa.UI(Function() Programa.Control(Of Button)("Conectar").Enabled))
    End Sub

    <Fact>
    Public Sub DesconectarVuelveADesconectado()
        Programa.Conecta()
        Programa.Pulsa("Desconectar")
        Assert.Equal("Desconectado", Programa.EstadoAlArrancar)
        Assert.True(Programa.ConectarAlArrancar)
    End Sub

    <Fact>
    Public Sub UnidadPerdidaPasaADesconectado()
        Programa.Conecta()
        Programa.Escribe(Programa.UI(Function() gni2.getLinController(2)), -6)
        Assert.True(Programa.Llega(OID_GananciaE(2), CInt(aPV(-6))))
        unidad.Detiene()
        Try
            ' Once the library has lost the unit, and before the window says so, Cargar Estado
            ' reads nothing: the values stay as they were.
            Dim estado As Integer
            Assert.True(Programa.Cumple(Function() Not Connection.equipo.FbDSPActivo(estado), 30))
            Assert.True(Programa.UI(Function() Programa.Control(Of Button)("Cargar Estado DALTALIX").Enabled))
            Programa.Pulsa("Cargar Estado DALTALIX")
            Assert.Equal(-6.0, Programa.UI(Function() inGains(2)))
            Assert.True(Programa.Espera(Function() main2.infoLabel.Text = "Desconectado", 30))
        Finally
            ' Binds port 2000 again and starts a new listener, because the other tests use the
            ' same Programa.Unidad.
            unidad.Inicia()
        End Try
    End Sub

    <Fact>
    Public Sub CargarEstadoLeeOtraVezLosValoresDelEquipo()
        Programa.Conecta()
        Dim ganancia As Double = Programa.UI(Function() gni2.getLinController(4).Value)
        Programa.UI(Sub()
                        ' autoAssign is off only for the +3 change and is restored in Finally, so
                        ' later tests find it checked.
                        main2.autoAssign.Checked = False
                        gni2.getLinController(4).Value = ganancia + 3
                    End Sub)
        Try
            Programa.Pulsa("Cargar Estado DALTALIX")
        Finally
            Programa.UI(Sub() main2.autoAssign.Checked = True)
        End Try
        ' The check expects the register to still hold the old gain, so Cargar Estado must replace
        ' the +3 with it.
        Assert.Equal(ganancia, Programa.UI(Function() gni2.getLinController(4).Value))
        Assert.Equal(ganancia, Programa.UI(Function() inGains(4)))
    End Sub

    <Fact>
    Public Sub VumetrosYMarcasDeSenalSiguenAlEquipo()
        Programa.Conecta()
        unidad.FijaVumetros(9000000)
        Assert.True(Programa.Espera(Function() mat2.getLine(3).TitleColor = Drawing.Color.Red))
        unidad.FijaVumetros(0)
        Assert.True(Programa.Espera(Function() mat2.getLine(3).TitleColor = Drawing.Color.Gray))
    End Sub
End Class
