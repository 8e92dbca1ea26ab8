Imports System.Net
Imports System.Net.Sockets

' GetRTP's proxy and the forms are shared by all tests, so the tests run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers every request with one reply line, and points WebRequest.DefaultWebProxy at itself
''' so that GetRTP's request to the price server reaches it.
''' </summary>
Friend Class PriceReply
    Implements IDisposable

    Private myListener As New HttpListener
    Public Property Reply As String

    Public Sub New(ByVal reply As String)
        Me.Reply = reply
        Dim intPort As Integer = FreePort()
        myListener.Prefixes.Add("http://*:" & intPort & "/")
        myListener.Start()
        myListener.BeginGetContext(AddressOf Answer, Nothing)
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & intPort)
    End Sub

    ''' <summary>
    ''' The reply line that the price server sends, as ParseResponse reads it.
    ''' </summary>
    Public Shared Function Line(ByVal price As String, ByVal predictedPrice As String) As String
        Return "var s1 = ""2026-12-15"";var s2 = ""14:00"";var s3 = """ & price & """;" & _
            "var s4 = ""15:00"";var s5 = """ & predictedPrice & """;" & _
            "s0[0] = s1;s0[1] = s2;s0[2] = s3;s0[3] = s4;s0[4] = s5;"
    End Function

    ''' <summary>
    ''' Points the default proxy at a port where nothing listens.
    ''' </summary>
    Public Shared Sub NoServer()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & FreePort())
    End Sub

    Private Shared Function FreePort() As Integer
        Dim myTcpListener As New TcpListener(IPAddress.Loopback, 0)
        myTcpListener.Start()
        FreePort = CType(myTcpListener.LocalEndpoint, IPEndPoint).Port
        myTcpListener.Stop()
    End Function

    Private Sub Answer(ByVal result As IAsyncResult)
        Dim myContext As HttpListenerContext
        Try
            myContext = myListener.EndGetContext(result)
        Catch ex As Exception
            Return
        End Try
        myListener.BeginGetContext(AddressOf Answer, Nothing)
        Dim myBuffer() As Byte = Text.Encoding.UTF8.GetBytes(Reply & vbLf)
        myContext.Response.OutputStream.Write(myBuffer, 0, myBuffer.Length)
        myContext.Response.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        myListener.Close()
        NoServer()
    End Sub

End Class
