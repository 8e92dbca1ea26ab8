' Shows a current and a predicted price as a 16x16 tray icon with no window, refreshed once a
' minute. Main sets up the NotifyIcon and two timers, runs one update straight away, then starts
' the message loop. Each update fetches data through SellaTor.SellaTor.GetRTP, shortens the price
' text, repaints two shared bitmaps in CreateTextIcon and rebuilds the context menu. When a price
' is high enough to paint its half solid red, the second timer swaps between the two bitmaps to
' flash that half, until a later update finds no such price.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices

Public Module SellaTorTray

#Region "Public dimensions"

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach the two Tick handlers to these timers.
    ''' </summary>
    Friend WithEvents notifyPrice As New NotifyIcon
    Friend WithEvents tmrUpdate As New Timer
    Friend WithEvents tmrExtremePrice As New Timer
    Friend WithEvents contextNotify As New ContextMenuStrip

    ''' <summary>
    ''' Both bitmaps live as long as the module and are redrawn in place on each update: bmpIcon is
    ''' the normal frame, and bmpAltIcon is the flash frame in which extreme halves are left clear.
    ''' </summary>
    Private bmpIcon As New Bitmap(16, 16)
    Private bmpAltIcon As New Bitmap(16, 16)

    Private myRTP As SellaTor.SellaTor.RTPData
    ''' <summary>
    ''' ExitViaMenu takes no arguments, and Visual Basic's relaxed delegate conversion lets it serve
    ''' as the click handler.
    ''' </summary>
    Private myMenuItem As New ToolStripMenuItem("E&xit", Nothing, AddressOf ExitViaMenu)
    Private myMenuSeparator As New ToolStripSeparator

#End Region

#Region "DllImports"

    <DllImport("user32", SetLastError:=True)> _
    Public Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

#End Region


    Sub Main(ByVal args() As String)
        notifyPrice.ContextMenuStrip = contextNotify
        notifyPrice.Text = "SellaTor"
        notifyPrice.Visible = True
        tmrUpdate.Enabled = True
        tmrUpdate.Interval = 60000
        tmrExtremePrice.Enabled = False
        tmrExtremePrice.Interval = 1000

        contextNotify.Name = "ContextMenuStrip1"
        contextNotify.Size = New System.Drawing.Size(61, 4)

        ' The handler ignores its arguments, so calling it directly shows an icon before the first
        ' minute passes. Application.Run with no form keeps the message loop, and with it the
        ' timers and the tray icon, alive until Application.Exit.
        tmrUpdate_Tick(Nothing, Nothing)
        Application.Run()
    End Sub

#Region "Methods"

    Private Sub CreateTextIcon(ByVal strPrice As String, ByVal sglPredictedPrice As Single)
        ' The flash timer is stopped first and restarted below only if a half is still extreme, so
        ' flashing stops once prices fall.
        tmrExtremePrice.Stop()
        Dim theFont As New Font("Microsoft Sans Serif", 9, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim theBrush As Brush = New SolidBrush(System.Drawing.Color.Black())
        Dim g As Graphics = Graphics.FromImage(bmpIcon)
        Dim gAlt As Graphics = Graphics.FromImage(bmpAltIcon)
        ' Only gAlt needs clearing, because its extreme fill is transparent and would otherwise
        ' leave the previous colour. On g both halves are painted opaque, so every pixel is
        ' overwritten.
        gAlt.Clear(Color.Transparent)
        Dim theLayoutRectangle As New Rectangle(0, 0, 16, 16)
        Dim theBackBrush As Brush
        Dim theBackBrushColor As Integer
        Dim theFormatter As New StringFormat
        Dim hIcon As IntPtr

        theFormatter.Alignment = StringAlignment.Center
        theFormatter.LineAlignment = StringAlignment.Center

        ' The value times 32 maps 0 to 8 onto 0 to 255. Below 8 this is the red channel on full
        ' green, so "4.0" gives 128 and the colour (128,255,0), between green and yellow. The text
        ' has at most one decimal, so the highest value under 8, "7.9", gives 252.8, which the
        ' Integer assignment rounds to 253. Negative prices clamp to 0, which is pure green.
        theBackBrushColor = CDbl(strPrice) * 32
        If theBackBrushColor < 0 Then theBackBrushColor = 0


        ' A price of exactly 8 fails both tests and takes the Else branch, which is plain yellow.
        If CDbl(strPrice) > 8 Then
            If theBackBrushColor > 255 Then
                theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 0, 0))
                g.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
                theBackBrush.Dispose()
                ' Extreme price: the main bitmap gets solid red, the alternate half stays clear (a
                ' zero-alpha brush paints nothing), and the flash timer starts.
                theBackBrush = New SolidBrush(Color.FromArgb(000, 255, 0, 0))
                gAlt.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
                theBackBrush.Dispose()
                tmrExtremePrice.Start()
            Else
                theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255 - theBackBrushColor, 0))
                g.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
                theBackBrush.Dispose()
                theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255 - theBackBrushColor, 0))
                gAlt.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
                theBackBrush.Dispose()

            End If
        ElseIf CDbl(strPrice) < 8 Then
            theBackBrush = New SolidBrush(Color.FromArgb(255, theBackBrushColor, 255, 0))
            g.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
            theBackBrush.Dispose()
            theBackBrush = New SolidBrush(Color.FromArgb(255, theBackBrushColor, 255, 0))
            gAlt.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
            theBackBrush.Dispose()
        Else
            theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255, 0))
            g.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
            theBackBrush.Dispose()
            theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255, 0))
            gAlt.FillRectangle(theBackBrush, New Rectangle(0, 0, 16, 8))
            theBackBrush.Dispose()
        End If

        ' Same colour mapping as the top half, but it fills the bottom half with the predicted
        ' price, rounded down so that a price just under 8 gives 255, not 256.
        theBackBrushColor = Int(sglPredictedPrice * 32)
        If theBackBrushColor < 0 Then theBackBrushColor = 0


        If sglPredictedPrice > 8 Then
            If theBackBrushColor > 255 Then
                theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 0, 0))
                g.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
                theBackBrush.Dispose()
                theBackBrush = New SolidBrush(Color.FromArgb(000, 255, 0, 0))
                gAlt.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
                theBackBrush.Dispose()
                tmrExtremePrice.Start()
            Else
                theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255 - theBackBrushColor, 0))
                g.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
                theBackBrush.Dispose()
                theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255 - theBackBrushColor, 0))
                gAlt.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
                theBackBrush.Dispose()
            End If
        ElseIf sglPredictedPrice < 8 Then
            theBackBrush = New SolidBrush(Color.FromArgb(255, theBackBrushColor, 255, 0))
            g.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
            theBackBrush.Dispose()
            theBackBrush = New SolidBrush(Color.FromArgb(255, theBackBrushColor, 255, 0))
            gAlt.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
            theBackBrush.Dispose()
        Else
            theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255, 0))
            g.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
            theBackBrush.Dispose()
            theBackBrush = New SolidBrush(Color.FromArgb(255, 255, 255, 0))
            gAlt.FillRectangle(theBackBrush, New Rectangle(0, 8, 16, 8))
            theBackBrush.Dispose()
        End If

        ' The text is centred over the whole square, across both halves. It is drawn on both
        ' bitmaps so that it stays readable while the red half flashes.
        g.DrawString(strPrice, theFont, theBrush, theLayoutRectangle, theFormatter)
        gAlt.DrawString(strPrice, theFont, theBrush, theLayoutRectangle, theFormatter)
        ' GetHicon creates an unmanaged handle that Icon.FromHandle does not take ownership of.
        ' DestroyIcon releases it once the icon is assigned, so repeated updates do not pile up
        ' handles.
        hIcon = bmpIcon.GetHicon()
        notifyPrice.Icon = System.Drawing.Icon.FromHandle(hIcon)
        DestroyIcon(hIcon)


        theFont.Dispose()
        theBrush.Dispose()
        g.Dispose()
        gAlt.Dispose()
        theFormatter.Dispose()


    End Sub

#End Region

#Region "Event handlers"

    Private Sub tmrUpdate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrUpdate.Tick

        Dim strPrice As String
        Dim strSplitPrice() As String

        myRTP = SellaTor.SellaTor.GetRTP
        strPrice = myRTP.Price.ToString
        strSplitPrice = strPrice.Split("."c)

        ' Shortens the text to fit the icon: "12.34" becomes "12", "5" becomes "5.0", and "3.456"
        ' becomes "3.4".
        If (strSplitPrice(0).Length > 1) Then
            strPrice = strSplitPrice(0)
        ElseIf strSplitPrice.Length = 1 Then
            strPrice = strSplitPrice(0) & ".0"
        Else
            strPrice = strPrice.Substring(0, 3)
        End If

        CreateTextIcon(strPrice, myRTP.PredictedPrice)

        ' The same separator and Exit item instances are removed and re-added on every update. The
        ' two info lines show the full, unshortened prices.
        contextNotify.Items.Clear()
        contextNotify.Items.Add("Price at " & myRTP.TimeStamp & ": " & myRTP.Price)
        contextNotify.Items.Add("Price at " & myRTP.PredictedTimeStamp & ": " & myRTP.PredictedPrice)
        contextNotify.Items.Add(myMenuSeparator)
        contextNotify.Items.Add(myMenuItem)



    End Sub

    Private Sub ExitViaMenu()
        ' The icon is dropped before Application.Exit ends the message loop that Main started.
        notifyPrice.Icon = Nothing
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Shows the flash frame for 300 ms and then restores the normal one, so with the one-second
    ''' interval an extreme half is blank for about a third of each second. Sleep blocks the UI
    ''' thread meanwhile, so other events wait. The handles are freed the same way as in
    ''' CreateTextIcon.
    ''' </summary>
    Private Sub tmrExtremePrice_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrExtremePrice.Tick
        Dim hIcon As IntPtr
        hIcon = bmpAltIcon.GetHicon
        notifyPrice.Icon = System.Drawing.Icon.FromHandle(hIcon)
        DestroyIcon(hIcon)
        System.Threading.Thread.Sleep(300)
        hIcon = bmpIcon.GetHicon
        notifyPrice.Icon = System.Drawing.Icon.FromHandle(hIcon)
        DestroyIcon(hIcon)
    End Sub

#End Region

End Module
