<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SellaTorMobile
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SellaTorMobile))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.menuitemExit = New System.Windows.Forms.MenuItem()
        Me.menuitemMinimize = New System.Windows.Forms.MenuItem()
        Me.lblAlert = New System.Windows.Forms.Label()
        Me.numAlert = New System.Windows.Forms.NumericUpDown()
        Me.tmrRefresh = New System.Windows.Forms.Timer()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.lblPrice = New System.Windows.Forms.Label()
        Me.lblFuture = New System.Windows.Forms.Label()
        Me.lblPrediction = New System.Windows.Forms.Label()
        Me.tmrExtremePrice = New System.Windows.Forms.Timer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.notifyExtremePrice = New Microsoft.WindowsCE.Forms.Notification()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.menuitemExit)
        Me.mainMenu1.MenuItems.Add(Me.menuitemMinimize)
        '
        'menuitemExit
        '
        Me.menuitemExit.Text = "E&xit"
        '
        'menuitemMinimize
        '
        Me.menuitemMinimize.Text = "&Minimize"
        '
        'lblAlert
        '
        Me.lblAlert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAlert.Location = New System.Drawing.Point(4, 248)
        Me.lblAlert.Name = "lblAlert"
        Me.lblAlert.Size = New System.Drawing.Size(150, 20)
        Me.lblAlert.Text = "Alert if price goes above:"
        '
        'numAlert
        '
        Me.numAlert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.numAlert.Location = New System.Drawing.Point(161, 245)
        Me.numAlert.Maximum = New Decimal(New Integer() {14, 0, 0, 0})
        Me.numAlert.Name = "numAlert"
        Me.numAlert.Size = New System.Drawing.Size(48, 22)
        Me.numAlert.TabIndex = 3
        Me.numAlert.Value = New Decimal(New Integer() {14, 0, 0, 0})
        '
        'tmrRefresh
        '
        Me.tmrRefresh.Enabled = True
        Me.tmrRefresh.Interval = 60000
        '
        'lblCurrent
        '
        Me.lblCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrent.Location = New System.Drawing.Point(0, 20)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(237, 20)
        Me.lblCurrent.Text = "Label1"
        '
        'lblPrice
        '
        Me.lblPrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrice.BackColor = System.Drawing.Color.Blue
        Me.lblPrice.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrice.Location = New System.Drawing.Point(0, 36)
        Me.lblPrice.Name = "lblPrice"
        Me.lblPrice.Size = New System.Drawing.Size(237, 32)
        Me.lblPrice.Text = "Label1"
        '
        'lblFuture
        '
        Me.lblFuture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFuture.Location = New System.Drawing.Point(0, 89)
        Me.lblFuture.Name = "lblFuture"
        Me.lblFuture.Size = New System.Drawing.Size(237, 20)
        Me.lblFuture.Text = "Label1"
        '
        'lblPrediction
        '
        Me.lblPrediction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrediction.BackColor = System.Drawing.Color.Blue
        Me.lblPrediction.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        Me.lblPrediction.Location = New System.Drawing.Point(0, 109)
        Me.lblPrediction.Name = "lblPrediction"
        Me.lblPrediction.Size = New System.Drawing.Size(237, 32)
        Me.lblPrediction.Text = "Label1"
        '
        'tmrExtremePrice
        '
        Me.tmrExtremePrice.Interval = 500
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(237, 20)
        Me.Label1.Text = "The price of electricty at "
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(0, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(237, 20)
        Me.Label2.Text = "The predicted price of electricty at"
        '
        'notifyExtremePrice
        '
        Me.notifyExtremePrice.Icon = CType(resources.GetObject("notifyExtremePrice.Icon"), System.Drawing.Icon)
        Me.notifyExtremePrice.Text = ""
        '
        'SellaTorMobile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblPrediction)
        Me.Controls.Add(Me.lblFuture)
        Me.Controls.Add(Me.lblPrice)
        Me.Controls.Add(Me.lblCurrent)
        Me.Controls.Add(Me.numAlert)
        Me.Controls.Add(Me.lblAlert)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mainMenu1
        Me.Name = "SellaTorMobile"
        Me.Text = "SellaTor"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblAlert As System.Windows.Forms.Label
    Friend WithEvents numAlert As System.Windows.Forms.NumericUpDown
    Friend WithEvents tmrRefresh As System.Windows.Forms.Timer
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Friend WithEvents lblFuture As System.Windows.Forms.Label
    Friend WithEvents lblPrediction As System.Windows.Forms.Label
    Friend WithEvents tmrExtremePrice As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents notifyExtremePrice As Microsoft.WindowsCE.Forms.Notification
    Friend WithEvents menuitemExit As System.Windows.Forms.MenuItem
    Friend WithEvents menuitemMinimize As System.Windows.Forms.MenuItem
End Class
