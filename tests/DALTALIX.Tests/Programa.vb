Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program once as Form1 starts it (Form1.Load runs Module1.initialize and shows main2)
''' on a UI thread of its own, in a new working folder, with the device stand-in on 127.0.0.1:2000.
''' Tests reach the window through UI, as a user would: typing, clicking buttons by their text.
''' Each test class starts it from its constructor: a test method that names a Module1 field can
''' run Module1's initialiser on the runner's thread when it is compiled, and the windows must be
''' made on the UI thread.
''' </summary>
Public NotInheritable Class Programa
    Public Shared ReadOnly Unidad As New UnidadDaltalix
    Public Shared Carpeta As String
    ''' <summary>What the window showed once started: state text and whether Conectar was enabled.</summary>
    Public Shared EstadoAlArrancar As String
    Public Shared ConectarAlArrancar As Boolean
    Private Shared iniciado As Boolean

    Public Shared Sub Inicia()
        If iniciado Then Return
        iniciado = True
        Carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "daltalix-tests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Carpeta)
        Environment.CurrentDirectory = Carpeta
        Unidad.Inicia()
        Dim listo As New ManualResetEvent(False)
        Dim hilo As New Thread(Sub()
                                   Dim inicio As New Form1
                                   inicio.Show()
                                   EstadoAlArrancar = main2.infoLabel.Text
                                   ConectarAlArrancar = Control(Of Button)("Conectar").Enabled
                                   listo.Set()
                                   Application.Run()
                               End Sub)
        hilo.SetApartmentState(ApartmentState.STA)
        hilo.IsBackground = True
        hilo.Start()
        listo.WaitOne()
    End Sub

    Public Shared Function UI(Of T)(ByVal f As Func(Of T)) As T
        Return CType(main2.Invoke(f), T)
    End Function

    Public Shared Sub UI(ByVal accion As Action)
        main2.Invoke(accion)
    End Sub

    ''' <summary>Polls the condition on the test thread until it holds or the time runs out.</summary>
    Public Shared Function Cumple(ByVal condicion As Func(Of Boolean), Optional ByVal segundos As Integer = 5) As Boolean
        Dim limite As Date = Now.AddSeconds(segundos)
        Do
            If condicion() Then Return True
            Thread.Sleep(20)
        Loop While Now < limite
        Return False
    End Function

    ''' <summary>Polls the condition on the UI thread until it holds or the time runs out.</summary>
    Public Shared Function Espera(ByVal condicion As Func(Of Boolean), Optional ByVal segundos As Integer = 10) As Boolean
        Return Cumple(Function() UI(condicion), segundos)
    End Function

    Public Shared Function Estado() As String
        Return UI(Function() main2.infoLabel.Text)
    End Function

    ''' <summary>A control of the window by its text, as the user sees it.</summary>
    Public Shared Function Control(Of T As Control)(ByVal texto As String, Optional ByVal raiz As Control = Nothing) As T
        For Each c As Control In If(raiz, main2).Controls
            If TypeOf c Is T AndAlso c.Text = texto AndAlso (c.Visible OrElse Not c.Parent.Visible) Then Return CType(c, T)
            Dim dentro As T = Control(Of T)(texto, c)
            If dentro IsNot Nothing Then Return dentro
        Next
        Return Nothing
    End Function

    ''' <summary>Waits for a dialog (message or input box) by its title and returns it.</summary>
    Public Shared Function Dialogo(ByVal titulo As String) As Form
        Dim encontrado As Form = Nothing
        Espera(Function()
                   encontrado = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = titulo AndAlso f.Visible)
                   Return encontrado IsNot Nothing
               End Function, 5)
        Return encontrado
    End Function

    ''' <summary>Clicks a button whose handler opens a modal dialog, without waiting for it.</summary>
    Public Shared Sub PulsaSinEsperar(ByVal texto As String)
        UI(Sub() main2.BeginInvoke(Sub() Control(Of Button)(texto).PerformClick()))
    End Sub

    ''' <summary>Presses a button that asks for the password and answers it.</summary>
    Public Shared Sub ConContrasena(ByVal texto As String, ByVal contrasena As String)
        PulsaSinEsperar(texto)
        Responde("DALTALIX Equalizer", contrasena, "OK")
    End Sub

    ''' <summary>Types the text into the dialog's entry box and presses its button.</summary>
    Public Shared Sub Responde(ByVal titulo As String, ByVal texto As String, ByVal boton As String)
        Dim d As Form = Dialogo(titulo)
        Assert.NotNull(d)
        UI(Sub()
               Dim entrada As Control = d.Controls.OfType(Of TextBox)().FirstOrDefault()
               If entrada Is Nothing Then entrada = Control(Of ComboBox)("", d)
               entrada.Text = texto
               Control(Of Button)(boton, d).PerformClick()
           End Sub)
    End Sub

    ''' <summary>Closes the message box the program shows and returns its title.</summary>
    Public Shared Function CierraAviso() As String
        Dim aviso As Form = Nothing
        Espera(Function()
                   aviso = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name.Contains("MessageBox") AndAlso f.Visible)
                   Return aviso IsNot Nothing
               End Function, 10)
        If aviso Is Nothing Then Return Nothing
        Dim titulo As String = UI(Function() aviso.Text)
        UI(Sub() aviso.Close())
        Return titulo
    End Function

    ''' <summary>A control a panel keeps to itself, as the user reaches it on screen.</summary>
    Public Shared Function Campo(Of T)(ByVal objeto As Object, ByVal nombre As String) As T
        ' A WithEvents field keeps its value in a backing field named with a leading underscore.
        Dim banderas As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        Dim campoPrivado As Reflection.FieldInfo = If(objeto.GetType().GetField(nombre, banderas), objeto.GetType().GetField("_" & nombre, banderas))
        Return CType(campoPrivado.GetValue(objeto), T)
    End Function

    ''' <summary>A click as the user gives it, for controls without PerformClick (check boxes).</summary>
    Public Shared Sub Clic(ByVal c As Control)
        UI(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty}))
    End Sub

    ''' <summary>Types a value into a fader's box and presses Enter, as the user does.</summary>
    Public Shared Sub Escribe(ByVal fader As NewController, ByVal valor As Integer)
        UI(Sub()
               ' The box shows the fader's value once the fader is painted, as on screen.
               fader.Refresh()
               Dim caja As NumericTextBox = Campo(Of NumericTextBox)(fader, "valText")
               caja.Text = CStr(valor)
               GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(caja, {New KeyEventArgs(Keys.Enter)})
           End Sub)
    End Sub

    ''' <summary>Clicks one of the program's on/off buttons (activeButton) kept in a panel field.</summary>
    Public Shared Sub PulsaActivo(ByVal panel As Object, ByVal nombre As String)
        UI(Sub() Campo(Of Button)(Campo(Of activeButton)(panel, nombre), "butt").PerformClick())
    End Sub

    Public Shared Function Registro(ByVal oid As String) As Integer
        Return Unidad.Registro(Convert.ToInt32(oid, 16))
    End Function

    ''' <summary>Waits until the stand-in's register holds the value.</summary>
    Public Shared Function Llega(ByVal oid As String, ByVal valor As Integer) As Boolean
        Return Cumple(Function() Registro(oid) = valor)
    End Function

    Public Shared Sub Pulsa(ByVal texto As String, Optional ByVal raiz As Control = Nothing)
        UI(Sub() Control(Of Button)(texto, raiz).PerformClick())
    End Sub

    ''' <summary>Types 127.0.0.1, presses Conectar and waits for Activo and the read of all values.</summary>
    Public Shared Sub Conecta()
        Inicia()
        If Estado() = "Activo" Then Return
        UI(Sub() ipbox.Text = "127.0.0.1")
        Pulsa("Conectar")
        Assert.True(Espera(Function() main2.infoLabel.Text = "Activo", 60), "no Activo: " & Estado())
        Assert.True(Espera(Function() Not timerLecturaDALTALIX.Enabled, 10))
    End Sub
End Class
