Public Class ArranqueYConexionTests
    Public Sub New()
        Programa.Inicia()
    End Sub

    <Fact>
    Public Sub ArrancaConNombresPorDefectoYDesconectado()
        Assert.Equal("Desconectado", Programa.Estado())
        Assert.True(Programa.UI(Function() Programa.Control(Of Button)("Conectar").Enabled))
        Assert.Equal("FÍSICA 1", Programa.UI(Function() inputNames(1).Text))
        Assert.Equal("R.BLANCO", Programa.UI(Function() inputNames(22).Text))
        Assert.Equal("Física 1", Programa.UI(Function() outputNames(1).Text))
        Assert.Equal("CobraNet 8", IO.File.ReadAllLines(IO.Path.Combine(Programa.Carpeta, "outNames.txt"))(15))
        Assert.Equal(23, IO.File.ReadAllLines(IO.Path.Combine(Programa.Carpeta, "inNames.txt")).Length)
    End Sub

    <Fact>
    Public Sub IpNoValidaLoDiceYNoEnviaNada()
        Dim sondeos As Integer = Programa.Unidad.Comandos("e").Count
        Dim estado As String = Programa.Estado()
        Programa.UI(Sub() ipbox.Text = "300.1.2.3")
        Programa.UI(Sub() main2.BeginInvoke(Sub() Programa.Control(Of Button)("Conectar").PerformClick()))
        Dim aviso As Form = Programa.Dialogo("Validación de IP")
        Assert.NotNull(aviso)
        Programa.UI(Sub() aviso.Close())
        Threading.Thread.Sleep(1000)
        Assert.Equal(sondeos, Programa.Unidad.Comandos("e").Count)
        Assert.Equal(estado, Programa.Estado())
    End Sub
End Class
