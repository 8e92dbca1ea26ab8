Imports Xunit

Public Class GetRTPTests

    <Fact>
    Public Sub ReturnsTheReplysTimeStampsAndPrices()
        Using New PriceReply(PriceReply.Line("3.5", "9.25"))
            Dim myRTP As SellaTor.SellaTor.RTPData = SellaTor.SellaTor.GetRTP()
            ' TimeStamp joins the reply's date and time. 15:00 is later than 14:00, so the
            ' prediction keeps the same day and gets no extra day.
            Assert.Equal(New DateTime(2026, 12, 15, 14, 0, 0), myRTP.TimeStamp)
            Assert.Equal(3.5!, myRTP.Price)
            Assert.Equal(New DateTime(2026, 12, 15, 15, 0, 0), myRTP.PredictedTimeStamp)
            Assert.Equal(9.25!, myRTP.PredictedPrice)
        End Using
    End Sub

    <Fact>
    Public Sub StopsFillingAtAPriceThatIsNotANumber()
        Using New PriceReply(PriceReply.Line("n/a", "9.25"))
            Dim myRTP As SellaTor.SellaTor.RTPData = SellaTor.SellaTor.GetRTP()
            Assert.Equal(New DateTime(2026, 12, 15, 14, 0, 0), myRTP.TimeStamp)
            ' "n/a" fails the conversion to Single, so assignment stops after TimeStamp. Price,
            ' PredictedTimeStamp and PredictedPrice keep their defaults: zero and
            ' DateTime.MinValue.
            Assert.Equal(0!, myRTP.Price)
            Assert.Equal(DateTime.MinValue, myRTP.PredictedTimeStamp)
            Assert.Equal(0!, myRTP.PredictedPrice)
        End Using
    End Sub

    <Fact>
    Public Sub GivesEmptyDataWithNoServer()
        PriceReply.NoServer()
        ' Nothing listens on the proxy port, so the request throws inside GetRTP, which returns a
        ' default structure.
        Assert.Equal(New SellaTor.SellaTor.RTPData, SellaTor.SellaTor.GetRTP())
    End Sub

End Class
