' Part of the stand-in servers (CloudServer, SiteServer): a TCP listener on 127.0.0.1 that serves
' each connection on a thread of its own.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public MustInherit Class LoopbackServer

    Private ReadOnly m_Listener As TcpListener

    ''' <summary>The server program's folder, where its data files are.</summary>
    Public Shared ReadOnly Property Folder As String
        Get
            Return IO.Path.GetDirectoryName(GetType(LoopbackServer).Assembly.Location)
        End Get
    End Property

    Protected Sub New(port As Integer)
        m_Listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    ''' <summary>Answers one client until it goes away.</summary>
    Protected MustOverride Sub Serve(client As TcpClient)

    Public Sub Start()
        m_Listener.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        m_Listener.Start()
        Dim accept As New Thread(Sub()
                                     Try
                                         Do
                                             Dim client As TcpClient = m_Listener.AcceptTcpClient()
                                             Dim worker As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                                             worker.Start()
                                         Loop
                                     Catch ex As SocketException
                                         ' Stop closed the listener.
                                     End Try
                                 End Sub) With {.IsBackground = True}
        accept.Start()
    End Sub

    ''' <summary>Starts, says where it listens and keeps the server program running until it is killed.</summary>
    Public Sub RunUntilKilled(description As String)
        Start()
        Console.WriteLine(description & " on " & m_Listener.LocalEndpoint.ToString())
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Sub [Stop]()
        m_Listener.Stop()
    End Sub

End Class
