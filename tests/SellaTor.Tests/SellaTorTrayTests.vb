Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Tray = SellaTorTray.SellaTorTray

Public Class SellaTorTrayTests

    ''' <summary>
    ''' Runs one update, as tmrUpdate's tick does, and returns the icon it shows.
    ''' </summary>
    Private Shared Function IconFor(ByVal price As String, Optional ByVal predictedPrice As String = "1") As Bitmap
        ' Both tick calls go through reflection because tmrUpdate_Tick is a non-public Shared
        ' handler. The tick runs while the PriceReply is still in scope, and the reply is disposed
        ' before the icon is read.
        Using myReply As New PriceReply(PriceReply.Line(price, predictedPrice))
            GetType(Tray).GetMethod("tmrUpdate_Tick", BindingFlags.NonPublic Or BindingFlags.Static) _
                .Invoke(Nothing, New Object() {Nothing, EventArgs.Empty})
        End Using
        ' ToBitmap gives the test its own bitmap, so later updates that change notifyPrice do not
        ' change the image being checked.
        Return Tray.notifyPrice.Icon.ToBitmap()
    End Function

    ''' <summary>
    ''' Only the top-left 16 by 16 pixels are compared. A smaller bitmap makes GetPixel throw.
    ''' </summary>
    Private Shared Sub AssertSameImage(ByVal expected As Bitmap, ByVal actual As Bitmap)
        For x As Integer = 0 To 15
            For y As Integer = 0 To 15
                Assert.Equal(expected.GetPixel(x, y), actual.GetPixel(x, y))
            Next
        Next
    End Sub

    <Fact>
    Public Sub MainShowsThePriceIconAndMenuUntilExit()
        Using myReply As New PriceReply(PriceReply.Line("3.5", "9.25"))
            Dim myIcon As Bitmap = Nothing
            Dim myItems As New List(Of String)
            Dim myTimer As New Timer With {.Interval = 100}
            AddHandler myTimer.Tick,
                Sub()
                    myTimer.Stop()
                    myIcon = Tray.notifyPrice.Icon.ToBitmap()
                    For Each myItem As ToolStripItem In Tray.contextNotify.Items
                        myItems.Add(If(TypeOf myItem Is ToolStripSeparator, "-", myItem.Text))
                    Next
                    ' Index 3 is the fourth menu entry, "E&xit". Clicking it ends Main, and only
                    ' then do the assertions below run.
                    Tray.contextNotify.Items(3).PerformClick()
                End Sub
            myTimer.Start()
            Tray.Main(Nothing)

            Assert.Equal("SellaTor", Tray.notifyPrice.Text)
            ' The expected red of 112 equals 3.5 × 32.
            Assert.Equal(Color.FromArgb(112, 255, 0), myIcon.GetPixel(0, 0))
            Assert.Equal(Color.FromArgb(255, 0, 0), myIcon.GetPixel(0, 15))
            ' The expected text joins each DateTime with &, so it uses the same current-culture
            ' date format as the menu.
            Assert.Equal(New String() {
                "Price at " & New DateTime(2026, 12, 15, 14, 0, 0) & ": 3.5",
                "Price at " & New DateTime(2026, 12, 15, 15, 0, 0) & ": 9.25",
                "-", "E&xit"}, myItems)
            Assert.Null(Tray.notifyPrice.Icon)
        End Using
    End Sub

    <Fact>
    Public Sub FlashesOnlyAPricePastTheColourRange()
        IconFor("9.25")
        Assert.True(Tray.tmrExtremePrice.Enabled)
        ' This runs one flash step by hand. The next update must then redraw the alternate icon
        ' and not keep the flashed one.
        GetType(Tray).GetMethod("tmrExtremePrice_Tick", BindingFlags.NonPublic Or BindingFlags.Static) _
            .Invoke(Nothing, New Object() {Nothing, EventArgs.Empty})
        IconFor("1", "9.25")
        Assert.True(Tray.tmrExtremePrice.Enabled)
        ' The flashing half of the alternate icon is clear, not left as an earlier update drew it.
        Dim myAltIcon As Bitmap = GetType(Tray).GetField("bmpAltIcon", _
            BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Assert.Equal(0, CInt(myAltIcon.GetPixel(0, 15).A))
        ' Both prices are now inside the range, so the flashing timer stops.
        IconFor("7.5", "7.5")
        Assert.False(Tray.tmrExtremePrice.Enabled)
    End Sub

    <Fact>
    Public Sub ColoursNegativePricesAndPricesJustUnderEightWithinTheRange()
        Dim myIcon As Bitmap = IconFor("-1.5", "7.99")
        Assert.Equal(Color.FromArgb(0, 255, 0), myIcon.GetPixel(0, 0))
        Assert.Equal(Color.FromArgb(255, 255, 0), myIcon.GetPixel(0, 15))
        ' A predicted price of -2 gets the same green as -1.5.
        Assert.Equal(Color.FromArgb(0, 255, 0), IconFor("1", "-2").GetPixel(0, 15))
    End Sub

    <Fact>
    Public Sub TrimsThePriceTextToFitTheIcon()
        AssertSameImage(IconFor("12"), IconFor("12.34"))
        ' "5" shows "5.0", as "5.04" does.
        AssertSameImage(IconFor("5.04"), IconFor("5"))
        ' "3.456" draws the same image as "3.4" and not "3.5", so extra digits are cut off rather
        ' than rounded.
        AssertSameImage(IconFor("3.4"), IconFor("3.456"))
    End Sub

End Class
