' Periodically fetches a current and a predicted electricity price through GetRTP, shows both with
' a colour from green through yellow to red, and raises a notification when either exceeds the
' level set in numAlert. That level is kept in Settings.xml beside the executable: Load reads it,
' numAlert_ValueChanged updates the in-memory table, and the Exit menu writes the table back.
' While an alert is active, a second timer blinks the labels that are over the level and ends the
' alert once both prices fall below it. bolHighPriceAlerted is shared by both timers, so no new
' alert is raised while one is showing.
Imports System.Runtime.InteropServices
Public Class SellaTorMobile

    ''' <summary>
    ''' Set when a notification is raised and cleared by tmrExtremePrice_Tick or Exit.
    ''' </summary>
    Private bolHighPriceAlerted As Boolean = False
    Private mySettings As New Settings.tblSettingsDataTable
    ''' <summary>
    ''' Stays False until Load begins, so ValueChanged events raised before Load add no WarningLevel
    ''' row.
    ''' </summary>
    Private bolSettingsLoaded As Boolean = False
    'Make sure settings are being written to the proper location.
    Private strSettingsPath As String = System.IO.Path.GetDirectoryName _
        (System.Reflection.Assembly.GetExecutingAssembly().Location) _
        & System.IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' Holds the last fetched data; the blink timer reads it to put the prices back into blanked
    ''' labels.
    ''' </summary>
    Private myRTP As RTPData

    Private Enum ShowWindowFlags As Integer
        SW_HIDE = 0
        SW_SHOWNORMAL = 1
        SW_SHOWMINIMIZED = 2
        SW_SHOWMAXIMIZED = 3
        SW_MAXIMIZE = 3
        SW_SHOWNOACTIVATE = 4
        SW_SHOW = 5
        SW_MINIMIZE = 6
        SW_SHOWMINNOACTIVATE = 7
        SW_SHOWNA = 8
        SW_RESTORE = 9
        SW_SHOWDEFAULT = 10
    End Enum

    ''' <summary>
    ''' Windows CE ShowWindow, used only by the Minimize menu; its result is ignored.
    ''' </summary>
    <DllImport("CoreDLL.dll", EntryPoint:="ShowWindow", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Public Shared Function ShowWindow(ByVal hWnd As IntPtr, ByVal nCmdShow As Integer) As Boolean

    End Function

    Private Sub SellaTorMobile_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Set before ReadXml, so when the file is missing a later change to numAlert still
            ' creates the row.
            bolSettingsLoaded = True
            mySettings.ReadXml(strSettingsPath & "Settings.xml")
            ' Rows.Find looks up by the table's primary key.
            Dim warningRow As Data.DataRow = mySettings.Rows.Find("WarningLevel")
            If Not warningRow Is Nothing Then
                ' Assigning Value raises ValueChanged, which finds this same row and writes the
                ' value back into it.
                numAlert.Value = warningRow("Value")
            End If
        Catch ex As System.IO.FileNotFoundException
            ' We can safely ignore the error, creating it will be handled later.
        End Try
        ' Fills the labels at once instead of waiting for the first timer interval.
        tmrRefresh_Tick(Nothing, Nothing)
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles tmrRefresh.Tick

        myRTP = GetRTP()
        lblCurrent.Text = myRTP.TimeStamp & " is:"
        lblPrice.Text = myRTP.Price
        lblFuture.Text = myRTP.PredictedTimeStamp & " is:"
        lblPrediction.Text = myRTP.PredictedPrice

        Dim intForeColor As Integer
        ' Scales price to a 0-255 colour channel, e.g. 4 gives 128, so the text is (128,255,0). At
        ' 8 the product reaches 256, past the channel range, which is why exactly 8 gets plain
        ' yellow below. Rounding down keeps a price just under 8 at 255; a negative price gives 0.
        intForeColor = Int(myRTP.Price * 32)
        If intForeColor < 0 Then intForeColor = 0
        If myRTP.Price > 8 Then
            If intForeColor > 255 Then
                lblPrice.ForeColor = Color.FromArgb(255, 0, 0)
            Else
                lblPrice.ForeColor = Color.FromArgb(255, 255 - intForeColor, 0)
            End If
        ElseIf myRTP.Price < 8 Then
            lblPrice.ForeColor = Color.FromArgb(intForeColor, 255, 0)
        Else
            lblPrice.ForeColor = Color.FromArgb(255, 255, 0)
        End If
        ' Same scaling and colour choice as for the current price above.
        intForeColor = Int(myRTP.PredictedPrice * 32)
        If intForeColor < 0 Then intForeColor = 0
        If myRTP.PredictedPrice > 8 Then
            If intForeColor > 255 Then
                lblPrediction.ForeColor = Color.FromArgb(255, 0, 0)
            Else
                lblPrediction.ForeColor = Color.FromArgb(255, 255 - intForeColor, 0)
            End If
        ElseIf myRTP.PredictedPrice < 8 Then
            lblPrediction.ForeColor = Color.FromArgb(intForeColor, 255, 0)
        Else
            lblPrediction.ForeColor = Color.FromArgb(255, 255, 0)
        End If

        ' The current price is checked first, so when both prices exceed the level the
        ' notification reports the current one, and the flag set here skips the forecast check
        ' below.
        If Not bolHighPriceAlerted AndAlso myRTP.Price > numAlert.Value Then
            notifyExtremePrice.Caption = "High Electricity Price Alert"
            notifyExtremePrice.Text = "The current price of electricity is " & myRTP.Price & "."
            bolHighPriceAlerted = True
            notifyExtremePrice.Visible = bolHighPriceAlerted
            ' Starting tmrExtremePrice begins the blinking.
            tmrExtremePrice.Enabled = bolHighPriceAlerted
        End If
        If Not bolHighPriceAlerted AndAlso myRTP.PredictedPrice > numAlert.Value Then
            notifyExtremePrice.Caption = "High Electricity Forecast Price Alert"
            notifyExtremePrice.Text = "The predicted price of electricity is " & myRTP.PredictedPrice & "."
            bolHighPriceAlerted = True
            notifyExtremePrice.Visible = bolHighPriceAlerted
            tmrExtremePrice.Enabled = bolHighPriceAlerted
        End If
    End Sub

    ''' <summary>
    ''' Each tick toggles an over-level label between blank and its price, comparing the label text
    ''' with numAlert.Value through implicit conversion. With a level of 10 and a price of 12, "12"
    ''' is blanked and shown again on the next tick.
    ''' </summary>
    Private Sub tmrExtremePrice_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrExtremePrice.Tick
        If lblPrice.Text = "" Then
            lblPrice.Text = myRTP.Price
        ElseIf lblPrice.Text > numAlert.Value Then
            lblPrice.Text = ""
        End If
        If lblPrediction.Text = "" Then
            lblPrediction.Text = myRTP.PredictedPrice
        ElseIf lblPrediction.Text > numAlert.Value Then
            lblPrediction.Text = ""
        End If
        ' The alert ends only when both prices are strictly below the level and neither label is
        ' blank. A price equal to the level neither blinks nor ends the alert.
        If myRTP.PredictedPrice < numAlert.Value AndAlso myRTP.Price < numAlert.Value AndAlso _
        lblPrice.Text <> "" AndAlso lblPrediction.Text <> "" Then
            bolHighPriceAlerted = False
            notifyExtremePrice.Visible = bolHighPriceAlerted
            tmrExtremePrice.Enabled = bolHighPriceAlerted
        End If
    End Sub

    Private Sub menuitemExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles menuitemExit.Click
        ' Hides the notification and stops blinking before the settings are saved.
        bolHighPriceAlerted = False
        notifyExtremePrice.Visible = bolHighPriceAlerted
        tmrExtremePrice.Enabled = bolHighPriceAlerted
        ' Writes to the same path that Load reads.
        mySettings.WriteXml(strSettingsPath & "Settings.xml")
        Me.Close()
    End Sub

    Private Sub menuitemMinimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles menuitemMinimize.Click
        ShowWindow(Me.Handle, ShowWindowFlags.SW_MINIMIZE)
    End Sub

    Private Sub numAlert_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles numAlert.ValueChanged
        Dim settingRow As Data.DataRow
        Dim settingsRow As Settings.tblSettingsRow
        ' Updates the existing row in place. A new row is added only after Load has begun, and it
        ' stores the level as a string.
        settingRow = mySettings.Rows.Find("WarningLevel")
        If Not settingRow Is Nothing Then
            settingRow("Value") = numAlert.Value
        Else
            If bolSettingsLoaded Then
                settingsRow = mySettings.NewtblSettingsRow
                settingsRow.Key = "WarningLevel"
                settingsRow.Value = numAlert.Value.ToString
                mySettings.Rows.Add(settingsRow)
            End If
        End If
    End Sub
End Class
