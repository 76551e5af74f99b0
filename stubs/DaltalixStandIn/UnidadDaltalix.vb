' Stand-in for the DALTALIX unit (a device, not rebuilt here). It answers the library's UDP
' protocol on 127.0.0.1 from a register map and the unit's flags, so that the program and the
' tests can run without the hardware. Every reply is computed from that state and the request.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Inicia binds a UdpClient to loopback and starts the background Escucha thread, which decodes
''' each datagram as Latin-1, trims STX and ETX characters from both ends and hands the text to
''' Responde. Escucha sends any nonempty reply back to the sender. Responde holds the same lock as
''' Registro and Comandos, logs the command and switches on its first character: lowercase letters
''' build a reading from the fields or registers, and uppercase letters change them and then echo
''' the command. An unknown letter gives an empty reply, which is not sent. Registers sit in a
''' dictionary, so an address never written reads as zero, and Detiene closes and clears the socket,
''' which ends Escucha.
''' </summary>
Public Class UnidadDaltalix
    Public Const PUERTO As Integer = 2000
    Public Const NUM_CIERRES As Integer = 16
    ' Read-only block with the meters (7A003-7A156): inputs from 7A04A and outputs from 7A118.
    Public Const VUMETRO_ENTRADA As Integer = &H7A04A
    Public Const VUMETRO_SALIDA As Integer = &H7A118
    Private Const BASE_RO As Integer = &H7A003
    Private Const FIN_RO As Integer = &H7A156

    Public Version As String = "v2.3.4"
    Public Temperatura1 As Integer = 35
    Public Ventilador1 As Boolean
    Public Temperatura2 As Integer = 30
    Public Ventilador2 As Boolean
    Public ModuloExpansion As Boolean = True
    Public ModuloMP3 As Boolean = True
    Public CierreSalida(NUM_CIERRES) As Boolean
    Public CierreAlto(NUM_CIERRES) As Boolean
    Public CierreEstado(NUM_CIERRES) As Boolean
    Public CierreActivo(NUM_CIERRES) As Boolean
    Public Amplificador As Boolean
    Public Reproduciendo As Boolean
    Public Pista As Integer
    Public NumPistas As Integer = 3
    Public SD As Boolean = True
    Public SDProtegida As Boolean
    Public Atenuador24V As Boolean
    Public Rs485 As Boolean
    Public MicrofonosAutomaticos As Boolean
    Public Atenuadores As Boolean
    Public MicrofonosAvanzados As Boolean
    ' Per closure: enable, input, priority, attenuator, submap, output closure, then 16 outputs.
    Public ParamMicAvan(NUM_CIERRES) As String
    ' Commands received, without STX and ETX, in arrival order.
    Public ReadOnly Recibidos As New List(Of String)

    Private ReadOnly registros As New Dictionary(Of Integer, Integer)
    Private registrosPreset As New Dictionary(Of Integer, Integer)
    Private ReadOnly bloqueo As New Object
    Private socket As UdpClient

    Public Sub New()
        For i As Integer = 1 To NUM_CIERRES
            ParamMicAvan(i) = "0,0,0,0,0,0" & String.Concat(Enumerable.Repeat(",0", 16))
        Next
    End Sub

    Public Property Registro(ByVal direccion As Integer) As Integer
        Get
            SyncLock bloqueo
                Dim valor As Integer
                registros.TryGetValue(direccion, valor)
                Return valor
            End SyncLock
        End Get
        Set(ByVal valor As Integer)
            SyncLock bloqueo
                registros(direccion) = valor
            End SyncLock
        End Set
    End Property

    ''' <summary>Sets the 16 input and 16 output meters to one raw level.</summary>
    Public Sub FijaVumetros(ByVal nivel As Integer)
        For n As Integer = 0 To 15
            Registro(VUMETRO_ENTRADA + 4 * n) = nivel
            Registro(VUMETRO_SALIDA + 4 * n) = nivel
        Next
    End Sub

    Public Function Comandos(ByVal inicio As String) As List(Of String)
        SyncLock bloqueo
            Return Recibidos.FindAll(Function(c) c.StartsWith(inicio, StringComparison.Ordinal))
        End SyncLock
    End Function

    Public Sub Inicia(Optional ByVal puerto As Integer = PUERTO)
        socket = New UdpClient(New IPEndPoint(IPAddress.Loopback, puerto))
        Dim hilo As New Thread(AddressOf Escucha)
        hilo.IsBackground = True
        hilo.Start()
    End Sub

    Public Sub Detiene()
        If socket IsNot Nothing Then socket.Close()
        socket = Nothing
    End Sub

    Private Sub Escucha()
        Dim s As UdpClient = socket
        Dim origen As New IPEndPoint(IPAddress.Any, 0)
        Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Do
            Dim datos() As Byte
            Try
                datos = s.Receive(origen)
            Catch ex As ObjectDisposedException
                Exit Do
            Catch ex As SocketException
                If socket IsNot s Then Exit Do
                Continue Do
            End Try
            Dim respuesta As String = Responde(latin1.GetString(datos).Trim(Chr(2), Chr(3)))
            If respuesta <> "" Then
                Dim bytes() As Byte = latin1.GetBytes(respuesta)
                Try
                    s.Send(bytes, bytes.Length, origen)
                Catch ex As Exception
                End Try
            End If
        Loop
    End Sub

    ''' <summary>Applies one command to the state and returns the reply.</summary>
    Public Function Responde(ByVal comando As String) As String
        If comando = "" Then Return ""
        SyncLock bloqueo
            Recibidos.Add(comando)
            Dim cuerpo As String = comando.TrimEnd("@"c).Substring(1)
            Select Case comando(0)
                Case "e"c
                    Return "eFirmware DALTALIX " & Version & "@"
                Case "f"c
                    Return "f" & cuerpo & "|" & Registro(Convert.ToInt32(cuerpo, 16)) & "@"
                Case "F"c
                    Dim partes() As String = cuerpo.Split("|"c)
                    Dim direccion As Integer = Convert.ToInt32(partes(0), 16)
                    ' The read-only block keeps what the unit measures.
                    If direccion < BASE_RO Or direccion > FIN_RO Then Registro(direccion) = CInt(partes(1))
                Case "m"c
                    Return "m" & Monitor() & "@"
                Case "n"c
                    Return "n" & Bit(MicrofonosAutomaticos) & "@"
                Case "x"c
                    Return "x" & Bit(Atenuadores) & "@"
                Case "z"c
                    Return "z" & Bit(MicrofonosAvanzados) & "@"
                Case "y"c
                    Return "y" & cuerpo & "," & ParamMicAvan(CInt(cuerpo)) & "@"
                Case "G"c
                    ' G1 stores the registers as the unit's preset; G0 restores the defaults.
                    If cuerpo = "1" Then
                        registrosPreset = New Dictionary(Of Integer, Integer)(registros)
                    Else
                        For Each direccion As Integer In registros.Keys.ToList()
                            If direccion < BASE_RO Or direccion > FIN_RO Then registros.Remove(direccion)
                        Next
                    End If
                Case "Q"c
                    Amplificador = cuerpo = "1"
                Case "T"c
                    Atenuador24V = cuerpo = "1"
                Case "S"c
                    ' 655350 stops; 000000 goes on with the current track; else track and loop flag.
                    If cuerpo = "655350" Then
                        Reproduciendo = False
                    ElseIf cuerpo.Length = 6 Then
                        If CInt(cuerpo.Substring(0, 5)) <> 0 Then Pista = CInt(cuerpo.Substring(0, 5))
                        Reproduciendo = True
                    End If
                Case "I"c
                    Rs485 = cuerpo.StartsWith("1")
                Case "O"c
                    Dim n As Integer = CInt(cuerpo.Substring(0, 2))
                    CierreEstado(n) = cuerpo(2) = "1"c
                    CierreActivo(n) = CierreEstado(n)
                Case "P"c
                    Dim n As Integer = CInt(cuerpo.Substring(0, 2))
                    CierreSalida(n) = cuerpo(2) = "1"c
                    CierreAlto(n) = cuerpo(3) = "1"c
                Case "N"c
                    MicrofonosAutomaticos = cuerpo = "1"
                Case "X"c
                    Atenuadores = cuerpo = "1"
                Case "Z"c
                    MicrofonosAvanzados = cuerpo = "1"
                Case "Y"c
                    Dim campos() As String = cuerpo.Split(","c)
                    ParamMicAvan(CInt(campos(0))) = String.Join(",", campos, 1, campos.Length - 1)
                Case "H"c, "R"c
                Case Else
                    Return ""
            End Select
            ' Every set is echoed as received.
            Return comando
        End SyncLock
    End Function

    Private Function Monitor() As String
        Dim cierres As New Text.StringBuilder
        For i As Integer = 1 To NUM_CIERRES
            cierres.Append(Bit(CierreSalida(i)) & Bit(CierreAlto(i)) & Bit(CierreEstado(i)) & Bit(CierreActivo(i)))
        Next
        Return String.Join(",", Temperatura1, Bit(Ventilador1), Temperatura2, Bit(Ventilador2), Bit(ModuloExpansion),
                           Bit(ModuloMP3), cierres, Bit(Amplificador), Bit(Reproduciendo), Pista, NumPistas, Bit(SD),
                           Bit(SDProtegida), Bit(Atenuador24V), Bit(Rs485))
    End Function

    Private Shared Function Bit(ByVal valor As Boolean) As String
        Return If(valor, "1", "0")
    End Function
End Class
