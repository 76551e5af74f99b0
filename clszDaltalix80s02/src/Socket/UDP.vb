Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace Socket
    ''' <summary>
    ''' UDP link of clsProtocoloComunicacion. One socket on an ephemeral local port sends each
    ''' command to RemoteHost:RemotePort and receives the replies. Every datagram received raises
    ''' DataArrival from the receive thread, one at a time, and GetData hands that datagram over.
    ''' Characters and bytes map one to one.
    ''' </summary>
    Friend Class UDP
        Private ReadOnly cliente As UdpClient
        Private ReadOnly codificacion As Text.Encoding = Text.Encoding.GetEncoding(28591)
        Private ultimoDato As String = ""
        Private cerrado As Boolean

        Public RemoteHost As String = ""
        Public RemotePort As Integer

        Public Event DataArrival(ByVal bytesTotal As Integer)

        Public Sub New()
            cliente = New UdpClient(0)
            Dim hilo As New Thread(AddressOf Recibe)
            hilo.IsBackground = True
            hilo.Start()
        End Sub

        Public Sub SendData(ByVal datos As String)
            Dim bytes() As Byte = codificacion.GetBytes(datos)
            ' The host is resolved at each send, so a new RemoteHost takes effect at once.
            cliente.Send(bytes, bytes.Length, RemoteHost, RemotePort)
        End Sub

        Public Sub GetData(ByRef datos As String)
            datos = ultimoDato
        End Sub

        Public Sub Close()
            cerrado = True
            cliente.Close()
        End Sub

        Private Sub Recibe()
            Dim origen As New IPEndPoint(IPAddress.Any, 0)
            Dim bytes() As Byte
            Do Until cerrado
                Try
                    bytes = cliente.Receive(origen)
                Catch ex As SocketException
                    Continue Do
                Catch ex As ObjectDisposedException
                    Exit Do
                End Try
                ultimoDato = codificacion.GetString(bytes)
                RaiseEvent DataArrival(bytes.Length)
            Loop
        End Sub
    End Class
End Namespace
