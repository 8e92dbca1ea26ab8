' Stand-in for the real-time price server that GetRTP asks (il.thewattspot.com), which cannot be
' reached here. Usage: RtpServer.exe PORT PRICESFILE. It answers every request with the one-line
' reply that GetRTP parses: the date and time now and an hour on, and the current and predicted
' prices, read afresh from PRICESFILE (two numbers, e.g. "3.5 9.2") on every request.
Imports System.Globalization
Imports System.Net

Module RtpServer

    Sub Main(ByVal args() As String)
        Dim myListener As New HttpListener
        myListener.Prefixes.Add("http://*:" & args(0) & "/")
        myListener.Start()
        Console.WriteLine("Price server stand-in listening on port " & args(0))
        Do
            Dim myContext As HttpListenerContext = myListener.GetContext()
            Dim myBuffer() As Byte = Text.Encoding.UTF8.GetBytes(ReplyLine(args(1)) & vbLf)
            myContext.Response.OutputStream.Write(myBuffer, 0, myBuffer.Length)
            myContext.Response.Close()
        Loop
    End Sub

    Private Function ReplyLine(ByVal strPricesFile As String) As String
        Dim strPrices() As String = IO.File.ReadAllText(strPricesFile).Split( _
            New Char() {" "c, vbTab, vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim dtNow As DateTime = DateTime.Now
        Return "var s1=""" & dtNow.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & """;" & _
            "var s2=""" & dtNow.ToString("HH:mm", CultureInfo.InvariantCulture) & """;" & _
            "var s3=""" & strPrices(0) & """;" & _
            "var s4=""" & dtNow.AddHours(1).ToString("HH:mm", CultureInfo.InvariantCulture) & """;" & _
            "var s5=""" & strPrices(1) & """;" & _
            "s0[0]=s1;s0[1]=s2;s0[2]=s3;s0[3]=s4;s0[4]=s5;"
    End Function

End Module
