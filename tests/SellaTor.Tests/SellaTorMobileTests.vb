Imports System.Reflection
Imports System.Drawing
Imports Xunit

Public Class SellaTorMobileTests
    Implements IDisposable

    ''' <summary>
    ''' This is the folder of the form's strSettingsPath, so it is the file that exit writes, that a
    ''' new form reads back and that Dispose deletes.
    ''' </summary>
    Private strSettingsFile As String = IO.Path.Combine(IO.Path.GetDirectoryName( _
        GetType(SellaTor.SellaTorMobile).Assembly.Location), "Settings.xml")

    ''' <summary>
    ''' Runs a timer's handler at once, as its tick would.
    ''' </summary>
    Private Shared Sub Tick(ByVal form As SellaTor.SellaTorMobile, ByVal handler As String)
        ' The handlers are private, so reflection finds them by name. Both handlers ignore their
        ' sender and event arguments.
        GetType(SellaTor.SellaTorMobile).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(form, New Object() {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub ShowsBothTimeStampsAndPricesColouredByValue()
        Using myReply As New PriceReply(PriceReply.Line("3.5", "9.25")), myForm As New SellaTor.SellaTorMobile
            ' Show raises Load, which runs tmrRefresh_Tick once, so the labels are filled without
            ' waiting for a timer tick.
            myForm.Show()
            Assert.Equal(New DateTime(2026, 12, 15, 14, 0, 0) & " is:", myForm.lblCurrent.Text)
            Assert.Equal("3.5", myForm.lblPrice.Text)
            ' 3.5 * 32 = 112. That is under 8, so the colour is (112, 255, 0).
            Assert.Equal(Color.FromArgb(112, 255, 0), myForm.lblPrice.ForeColor)
            Assert.Equal(New DateTime(2026, 12, 15, 15, 0, 0) & " is:", myForm.lblFuture.Text)
            Assert.Equal("9.25", myForm.lblPrediction.Text)
            ' 9.25 * 32 = 296, which is over 255, so the colour is solid red.
            Assert.Equal(Color.FromArgb(255, 0, 0), myForm.lblPrediction.ForeColor)

            ' Prices below zero and just under 8 stay within the colour range.
            myReply.Reply = PriceReply.Line("-1", "7.99")
            Tick(myForm, "tmrRefresh_Tick")
            ' -1 * 32 = -32, clamped to 0, gives pure green. 7.99 * 32 = 255.68, and Int rounds it
            ' down to 255, giving yellow.
            Assert.Equal(Color.FromArgb(0, 255, 0), myForm.lblPrice.ForeColor)
            Assert.Equal(Color.FromArgb(255, 255, 0), myForm.lblPrediction.ForeColor)
            myReply.Reply = PriceReply.Line("7.99", "-1")
            Tick(myForm, "tmrRefresh_Tick")
            ' With the prices swapped, each label gets the colour the other had, so both labels
            ' use the same mapping.
            Assert.Equal(Color.FromArgb(255, 255, 0), myForm.lblPrice.ForeColor)
            Assert.Equal(Color.FromArgb(0, 255, 0), myForm.lblPrediction.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub AlertsAndFlashesAPriceAboveTheLevelUntilBothFallBelow()
        Using myReply As New PriceReply(PriceReply.Line("9.25", "3.5")), myForm As New SellaTor.SellaTorMobile
            myForm.Show()
            Assert.False(myForm.notifyExtremePrice.Visible)
            ' Lowering the level raises no alert by itself; the next refresh compares 9.25 with 8.
            myForm.numAlert.Value = 8
            Tick(myForm, "tmrRefresh_Tick")
            Assert.True(myForm.notifyExtremePrice.Visible)
            Assert.Equal("High Electricity Price Alert", myForm.notifyExtremePrice.Caption)
            Assert.Contains("9.25", myForm.notifyExtremePrice.Text)
            Assert.True(myForm.tmrExtremePrice.Enabled)
            ' One flash tick blanks only the label above the level. The predicted 3.5 stays
            ' visible.
            Tick(myForm, "tmrExtremePrice_Tick")
            Assert.Equal("", myForm.lblPrice.Text)
            Assert.Equal("3.5", myForm.lblPrediction.Text)

            myReply.Reply = PriceReply.Line("3.5", "3.5")
            ' The refresh rewrites both labels, so the next flash tick finds both prices under the
            ' level with both labels showing, and clears the alert.
            Tick(myForm, "tmrRefresh_Tick")
            Tick(myForm, "tmrExtremePrice_Tick")
            Assert.False(myForm.notifyExtremePrice.Visible)
            Assert.False(myForm.tmrExtremePrice.Enabled)
        End Using
        ' Only the forecast is above the level here, so the second alert branch sets the caption.
        Using myReply As New PriceReply(PriceReply.Line("3.5", "9.25")), myForm As New SellaTor.SellaTorMobile
            myForm.Show()
            myForm.numAlert.Value = 8
            Tick(myForm, "tmrRefresh_Tick")
            Assert.Equal("High Electricity Forecast Price Alert", myForm.notifyExtremePrice.Caption)
            Assert.Contains("9.25", myForm.notifyExtremePrice.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SavesTheAlertLevelOnExitAndReadsItBack()
        Using New PriceReply(PriceReply.Line("3.5", "3.5"))
            ' This form is not in a Using block, because exit closes and disposes it.
            Dim myForm As New SellaTor.SellaTorMobile
            myForm.Show()
            ' ValueChanged adds or updates the WarningLevel row, and exit writes that row to
            ' Settings.xml.
            myForm.numAlert.Value = 5
            myForm.menuitemExit.PerformClick()
            Assert.Contains("WarningLevel", IO.File.ReadAllText(strSettingsFile))
            Using myNewForm As New SellaTor.SellaTorMobile
                myNewForm.Show()
                ' The new form's Load reads Settings.xml and sets numAlert from the saved row.
                Assert.Equal(5D, myNewForm.numAlert.Value)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub MinimizeRunsWithoutAnException()
        Using myReply As New PriceReply(PriceReply.Line("3.5", "3.5")), myForm As New SellaTor.SellaTorMobile
            myForm.Show()
            ' This test passes as long as the minimise handler returns without throwing.
            myForm.menuitemMinimize.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub ExitClearsTheAlertAndClosesTheWindow()
        Using New PriceReply(PriceReply.Line("9.25", "3.5"))
            Dim myForm As New SellaTor.SellaTorMobile
            myForm.Show()
            myForm.numAlert.Value = 8
            Tick(myForm, "tmrRefresh_Tick")
            myForm.menuitemExit.PerformClick()
            ' Exit hides the notification and stops flashing before it saves and closes.
            Assert.False(myForm.notifyExtremePrice.Visible)
            Assert.True(myForm.IsDisposed)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes this class after each test. Deleting the file lets the next test start
        ' without a saved level.
        IO.File.Delete(strSettingsFile)
    End Sub

End Class
