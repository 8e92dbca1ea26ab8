Public Module SellaTorDemo
    Friend WithEvents notifyPrice As New NotifyIcon
    Friend WithEvents tmrUpdate As New Timer
    Friend WithEvents tmrExtremePrice As New Timer
    Friend WithEvents contextNotify As New ContextMenuStrip
    Dim bmpIcon As New Bitmap(16, 16)
    Dim bmpAltIcon As New Bitmap(16, 16)

    <Runtime.InteropServices.DllImport("user32", SetLastError:=True)> _
    Private Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    <STAThread()>
    Public Sub Main(ByVal args As String())
        notifyPrice.ContextMenuStrip = contextNotify
        notifyPrice.Text = "SellaTor"
        notifyPrice.Visible = True
        tmrUpdate.Enabled = True
        tmrUpdate.Interval = 60000
        tmrExtremePrice.Enabled = False
        tmrExtremePrice.Interval = 1000
        contextNotify.Name = "ContextMenuStrip1"
        contextNotify.Size = New System.Drawing.Size(61, 4)
        ' Drawing at once avoids a blank icon during the first minute.
        tmrUpdate_Tick(Nothing, Nothing)

        ' With no form, this message loop keeps the timers and the tray icon alive.
        Application.Run()
    End Sub

    Private Sub CreateTextIcon(ByVal strPrice As String, ByVal sglPredictedPrice As Single)
        'Subroutine to create an icon for the systray based on a given string
        'Creates a composite image consisting of text with a background color
        'determined by a given rate value
        tmrExtremePrice.Stop()

        Dim drawFont As New Font("Microsoft Sans Serif", 9, FontStyle.Regular, _
            GraphicsUnit.Pixel)
        Dim drawBrush As Brush = New SolidBrush(Color.Black)
        Dim drawFormat As New StringFormat
        Dim drawRect As Rectangle
        Dim g As Graphics = Graphics.FromImage(bmpIcon)
        Dim gAlt As Graphics = Graphics.FromImage(bmpAltIcon)
        gAlt.Clear(Color.Transparent)

        ' The top half, rows 0 to 7, shows the current price and the bottom half shows the
        ' predicted price.
        drawRect = New Rectangle(0, 0, 16, 16)
        drawFormat.Alignment = StringAlignment.Center
        drawFormat.LineAlignment = StringAlignment.Center
        ' The price text converts to a number here, and 32 per cent-unit spreads 0 to 8 over
        ' the 0 to 255 colour range, e.g. "4.0" gives 128. Negative prices clamp to 0.
        Dim intBackgroundColor As Integer = strPrice * 32
        If intBackgroundColor < 0 Then intBackgroundColor = 0

        ' Above 8 the scaled value already exceeds 255, so any price over 8 flashes.
        If strPrice > 8 Then
            If intBackgroundColor > 255 Then
                'If flashing value set timer to begin flash
                g.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 0, 0)), New Rectangle(0, 0, 16, 8))
                ' The alternate icon gets a fully transparent half, so switching between the
                ' two bitmaps makes only the extreme half blink.
                gAlt.FillRectangle(New SolidBrush(Color.FromArgb(0, 255, 0, 0)), New Rectangle(0, 0, 16, 8))
                tmrExtremePrice.Start()
            Else
                g.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255 - intBackgroundColor, 0)), New Rectangle(0, 0, 16, 8))
                gAlt.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255 - intBackgroundColor, 0)), New Rectangle(0, 0, 16, 8))
            End If
        ElseIf strPrice < 8 Then
            ' Below 8 the red rises with price while green stays full, going from green toward
            ' yellow, e.g. 4 gives (128, 255, 0).
            g.FillRectangle(New SolidBrush(Color.FromArgb(255, intBackgroundColor, 255, 0)), New Rectangle(0, 0, 16, 8))
            gAlt.FillRectangle(New SolidBrush(Color.FromArgb(255, intBackgroundColor, 255, 0)), New Rectangle(0, 0, 16, 8))
        Else
            g.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255, 0)), New Rectangle(0, 0, 16, 8))
            gAlt.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255, 0)), New Rectangle(0, 0, 16, 8))
        End If

        ' Rounded down so that a predicted price just under 8 gives 255, not 256.
        intBackgroundColor = Int(sglPredictedPrice * 32)
        If intBackgroundColor < 0 Then intBackgroundColor = 0
        If sglPredictedPrice > 8 Then
            If intBackgroundColor > 255 Then
                'If flashing value set timer to begin flash
                g.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 0, 0)), New Rectangle(0, 8, 16, 8))
                gAlt.FillRectangle(New SolidBrush(Color.FromArgb(0, 255, 0, 0)), New Rectangle(0, 8, 16, 8))
                tmrExtremePrice.Start()
            Else
                g.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255 - intBackgroundColor, 0)), New Rectangle(0, 8, 16, 8))
                gAlt.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255 - intBackgroundColor, 0)), New Rectangle(0, 8, 16, 8))
            End If
        ElseIf sglPredictedPrice < 8 Then
            g.FillRectangle(New SolidBrush(Color.FromArgb(255, intBackgroundColor, 255, 0)), New Rectangle(0, 8, 16, 8))
            gAlt.FillRectangle(New SolidBrush(Color.FromArgb(255, intBackgroundColor, 255, 0)), New Rectangle(0, 8, 16, 8))
        Else
            g.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255, 0)), New Rectangle(0, 8, 16, 8))
            gAlt.FillRectangle(New SolidBrush(Color.FromArgb(255, 255, 255, 0)), New Rectangle(0, 8, 16, 8))
        End If

        g.DrawString(strPrice, drawFont, drawBrush, drawRect, drawFormat)
        gAlt.DrawString(strPrice, drawFont, drawBrush, drawRect, drawFormat)
        ' Icon.FromHandle does not own the handle that GetHicon makes, so it is destroyed here.
        Dim hIcon As IntPtr = bmpIcon.GetHicon
        notifyPrice.Icon = System.Drawing.Icon.FromHandle(hIcon)
        DestroyIcon(hIcon)
        drawFont.Dispose()
        drawBrush.Dispose()
        drawFormat.Dispose()
        g.Dispose()
        gAlt.Dispose()
    End Sub

    Private Sub tmrUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdate.Tick
        'Timer function updates the icon and the tooltip text
        Dim rtpdata As SellaTor.RTPData
        Dim strPrice As String
        rtpdata = SellaTor.GetRTP
        strPrice = rtpdata.Price.ToString
        Dim strArray() As String = strPrice.Split(".")

        'Text may be sized to two digts or three digits
        If strArray(0).Length > 1 Then
            strPrice = strArray(0)
        ElseIf strArray.Length = 1 Then
            strPrice = strArray(0) & ".0"
        Else
            strPrice = strPrice.Substring(0, 3)
        End If

        'Create the icon
        CreateTextIcon(strPrice, rtpdata.PredictedPrice)
        ' The menu is rebuilt each minute so its items show the latest prices.
        contextNotify.Items.Clear()
        contextNotify.Items.Add("Price at " & rtpdata.TimeStamp & ": " & rtpdata.Price)
        contextNotify.Items.Add("Price at " & rtpdata.PredictedTimeStamp & ": " & rtpdata.PredictedPrice)
        contextNotify.Items.Add(New ToolStripSeparator)
        contextNotify.Items.Add(New ToolStripMenuItem("E&xit", Nothing, AddressOf ExitViaMenu))
    End Sub

    Private Sub ExitViaMenu()
        Application.Exit()
    End Sub

    Private Sub tmrExtremePrice_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrExtremePrice.Tick
        Dim hIcon As IntPtr = bmpAltIcon.GetHicon
        notifyPrice.Icon = System.Drawing.Icon.FromHandle(hIcon)
        DestroyIcon(hIcon)
        ' The alternate image shows for 300 ms of each one-second tick, and the UI thread is
        ' blocked meanwhile.
        System.Threading.Thread.Sleep(300)
        hIcon = bmpIcon.GetHicon
        notifyPrice.Icon = System.Drawing.Icon.FromHandle(hIcon)
        DestroyIcon(hIcon)
    End Sub
End Module
