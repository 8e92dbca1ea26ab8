''' <summary>
''' Fetches a real-time price reading from a web service and returns it as an RTPData value. GetRTP
''' builds the request URL, reads only the first line of the response and passes it to
''' ParseResponse, which fills the structure passed by reference. Network errors, and the cast and
''' overflow errors ParseResponse catches, leave fields at their default values rather than raising
''' errors.
''' </summary>
Public Module SellaTor

    Public Function GetRTP() As RTPData
        Dim myRTPData As New RTPData
        Const RTPUrl As String = "http://il.thewattspot.com/dwr/exec/rtp.getRTP" & _
            "?callCount=1" & _
            "&c0-scriptName=rtp" & _
            "&c0-methodName=getRTP" & _
            "&c0-id="
        Const myRTPEnd As String = "&xml=true"
        Dim Rnd As New Random
        Dim myWebRequest As System.Net.HttpWebRequest
        Dim myHTTPStream As IO.Stream = Nothing
        Dim myStreamReader As IO.StreamReader = Nothing
        Dim URL As String
        ' The id is the first four digits of a random number, an underscore and the first 13
        ' digits of the current tick count, so repeated calls produce differing URLs.
        URL = RTPUrl & _
            Rnd.Next.ToString.Substring(0, 4) & _
            "_" & _
            Date.Now.Ticks.ToString.Substring(0, 13) & _
            myRTPEnd

        Try
            ' Create the request object.
            myWebRequest = CType(System.Net.WebRequest.Create(URL), System.Net.HttpWebRequest)

            ' Get the response stream.
            myHTTPStream = myWebRequest.GetResponse.GetResponseStream

            myStreamReader = New IO.StreamReader(myHTTPStream)
            ' Parse the first line of the response.
            If myStreamReader.Peek >= 0 Then
                ParseResponse(myStreamReader.ReadLine, myRTPData)
            End If
            myHTTPStream.Close()
        Catch objException As Exception
            ' Ignore errors; the empty data is returned.
        End Try

        ' Release resources of response object.
        If myHTTPStream IsNot Nothing Then
            myHTTPStream.Close()
        End If
        If myStreamReader IsNot Nothing Then
            myStreamReader.Close()
        End If

        Return myRTPData

    End Function

    ''' <summary>
    ''' A failed fetch or parse leaves the dates at Date.MinValue and the prices at 0.
    ''' </summary>
    Public Structure RTPData
        Dim TimeStamp As DateTime
        Dim Price As Single
        Dim PredictedTimeStamp As DateTime
        Dim PredictedPrice As Single
    End Structure

    Private Sub ParseResponse(ByVal ResponseLine As String, ByRef myRTPData As RTPData)

        ' The response line is treated as semicolon-separated script statements.
        Dim RespLines() As String = ResponseLine.Split(New Char() {";"C})
        Dim CurrentDate As String = ""
        Dim CurrentTime As String = ""
        Dim CurrentPrice As String = ""
        Dim PredictedTime As String = ""
        Dim PredictedPrice As String = ""

        Dim RTPDict As New Hashtable

        For Each RespLine As String In RespLines
            With RespLine
                ' The first pass maps each variable to its value, so `var s1 = "12.5"` becomes the
                ' key s1 with the value 12.5.
                If .Length >= 4 AndAlso .Substring(0, 4) = "var " Then
                    RespLine = RespLine.Replace(Chr(34), "").Replace(" = ", "=").Replace("var ", "")
                    RTPDict.Add(RespLine.Split(New Char() {"="C})(0), RespLine.Split(New Char() {"="C})(1))
                End If
            End With
        Next

        For Each RespLine As String In RespLines
            ' The second pass removes spaces and, for statements assigning s0[0] through s0[4],
            ' looks up the right-hand variable from the first pass, so `s0[2] = s1` makes
            ' CurrentPrice "12.5".
            RespLine = RespLine.Replace(" ", "")

            With RespLine
                If .Length >= 5 Then
                    Select Case .Substring(0, 5)
                        Case "s0[0]"
                            CurrentDate = RTPDict.Item(RespLine.Split(New Char() {"="C})(1))
                        Case "s0[1]"
                            CurrentTime = RTPDict.Item(RespLine.Split(New Char() {"="C})(1))
                        Case "s0[2]"
                            CurrentPrice = RTPDict.Item(RespLine.Split(New Char() {"="C})(1))
                        Case "s0[3]"
                            PredictedTime = RTPDict.Item(RespLine.Split(New Char() {"="C})(1))
                        Case "s0[4]"
                            PredictedPrice = RTPDict.Item(RespLine.Split(New Char() {"="C})(1))
                    End Select
                End If
            End With
        Next

        ' The strings are converted implicitly to Date and Single; a failed conversion keeps the
        ' fields already assigned and leaves the rest at their defaults.
        Try
            myRTPData.TimeStamp = CurrentDate & " " & CurrentTime
            myRTPData.Price = CurrentPrice
            ' The predicted time is paired with the current date, or the next day when it falls
            ' before the current time (the prediction is past midnight).
            myRTPData.PredictedTimeStamp = CurrentDate & " " & PredictedTime
            ' For example, a current time of 23:50 with a predicted time of 00:10 gives a
            ' prediction of 00:10 on the next day.
            If myRTPData.PredictedTimeStamp < myRTPData.TimeStamp Then
                myRTPData.PredictedTimeStamp = myRTPData.PredictedTimeStamp.AddDays(1)
            End If
            myRTPData.PredictedPrice = PredictedPrice
        Catch ex As InvalidCastException
        Catch ex As OverflowException
        End Try


    End Sub

End Module
