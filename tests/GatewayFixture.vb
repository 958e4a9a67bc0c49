<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the gateway stand-in of stubs/ on a free loopback port for a test class, with
''' stubs/gateway-settings.xml.
''' </summary>
Public Class GatewayFixture
    Implements IDisposable

    Public ReadOnly Address As String
    Private ReadOnly gwStandIn As GatewayStandIn.Gateway

    Public Sub New()
        Dim tcpFree As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        tcpFree.Start()
        Dim intPort As Integer = CType(tcpFree.LocalEndpoint, Net.IPEndPoint).Port
        tcpFree.Stop()
        gwStandIn = New GatewayStandIn.Gateway(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "gateway-settings.xml"), intPort)
        gwStandIn.Start()
        Address = "127.0.0.1:" & intPort
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        gwStandIn.Stop()
    End Sub
End Class
