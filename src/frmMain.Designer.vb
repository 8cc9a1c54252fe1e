Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Friend WithEvents hdrTicker As System.Windows.Forms.ColumnHeader
	Friend WithEvents txtSymbols As System.Windows.Forms.TextBox
	Friend WithEvents hdrQuote As System.Windows.Forms.ColumnHeader
	Friend WithEvents tmrGetQuote As System.Windows.Forms.Timer
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents hdrCompany As System.Windows.Forms.ColumnHeader
	Friend WithEvents hdrOpen As System.Windows.Forms.ColumnHeader
	Friend WithEvents hdrChange As System.Windows.Forms.ColumnHeader
	Friend WithEvents lvwQuotes As System.Windows.Forms.ListView
	Friend WithEvents hdrHigh As System.Windows.Forms.ColumnHeader
	Friend WithEvents hdrLow As System.Windows.Forms.ColumnHeader
	Friend WithEvents hdrLast As System.Windows.Forms.ColumnHeader
	Friend WithEvents StatusBar As System.Windows.Forms.StatusBar
	Friend WithEvents hdrCap As System.Windows.Forms.ColumnHeader
	Friend WithEvents hdrVolume As System.Windows.Forms.ColumnHeader
	Friend WithEvents hdrYear As System.Windows.Forms.ColumnHeader
	Friend WithEvents nudRefreshRate As System.Windows.Forms.NumericUpDown
	Friend WithEvents chkFetchQuote As System.Windows.Forms.CheckBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.tmrGetQuote = New System.Windows.Forms.Timer(Me.components)
		Me.lvwQuotes = New System.Windows.Forms.ListView
		Me.hdrTicker = New System.Windows.Forms.ColumnHeader
		Me.hdrQuote = New System.Windows.Forms.ColumnHeader
		Me.hdrCompany = New System.Windows.Forms.ColumnHeader
		Me.hdrOpen = New System.Windows.Forms.ColumnHeader
		Me.hdrChange = New System.Windows.Forms.ColumnHeader
		Me.hdrHigh = New System.Windows.Forms.ColumnHeader
		Me.hdrLow = New System.Windows.Forms.ColumnHeader
		Me.hdrLast = New System.Windows.Forms.ColumnHeader
		Me.hdrCap = New System.Windows.Forms.ColumnHeader
		Me.hdrVolume = New System.Windows.Forms.ColumnHeader
		Me.hdrYear = New System.Windows.Forms.ColumnHeader
		Me.txtSymbols = New System.Windows.Forms.TextBox
		Me.nudRefreshRate = New System.Windows.Forms.NumericUpDown
		Me.chkFetchQuote = New System.Windows.Forms.CheckBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.StatusBar = New System.Windows.Forms.StatusBar
		CType(Me.nudRefreshRate, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tmrGetQuote
		'
		Me.tmrGetQuote.Interval = 15000
		'
		'lvwQuotes
		'
		Me.lvwQuotes.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right)
		Me.lvwQuotes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.hdrTicker, Me.hdrCompany, Me.hdrQuote, Me.hdrOpen, Me.hdrChange, Me.hdrHigh, Me.hdrLow, Me.hdrLast, Me.hdrCap, Me.hdrVolume, Me.hdrYear})
		Me.lvwQuotes.Location = New System.Drawing.Point(8, 32)
		Me.lvwQuotes.Name = "lvwQuotes"
		Me.lvwQuotes.Size = New System.Drawing.Size(486, 360)
		Me.lvwQuotes.TabIndex = 4
		Me.lvwQuotes.View = System.Windows.Forms.View.Details
		'
		'hdrTicker
		'
		Me.hdrTicker.Text = "Ticker"
		'
		'hdrQuote
		'
		Me.hdrQuote.Text = "Quote"
		Me.hdrQuote.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrCompany
		'
		Me.hdrCompany.Text = "Company"
		Me.hdrCompany.Width = 100
		'
		'hdrOpen
		'
		Me.hdrOpen.Text = "Open"
		Me.hdrOpen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrChange
		'
		Me.hdrChange.Text = "Change"
		Me.hdrChange.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrHigh
		'
		Me.hdrHigh.Text = "High"
		Me.hdrHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrLow
		'
		Me.hdrLow.Text = "Low"
		Me.hdrLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrLast
		'
		Me.hdrLast.Text = "Last"
		Me.hdrLast.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrCap
		'
		Me.hdrCap.Text = "Cap"
		Me.hdrCap.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrVolume
		'
		Me.hdrVolume.Text = "Volume"
		Me.hdrVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'hdrYear
		'
		Me.hdrYear.Text = "Year"
		Me.hdrYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.hdrYear.Width = 100
		'
		'txtSymbols
		'
		Me.txtSymbols.Location = New System.Drawing.Point(8, 8)
		Me.txtSymbols.Name = "txtSymbols"
		Me.txtSymbols.Size = New System.Drawing.Size(176, 20)
		Me.txtSymbols.TabIndex = 1
		Me.txtSymbols.Text = ""
		'
		'nudRefreshRate
		'
		Me.nudRefreshRate.Enabled = False
		Me.nudRefreshRate.Location = New System.Drawing.Point(304, 8)
		Me.nudRefreshRate.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
		Me.nudRefreshRate.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.nudRefreshRate.Name = "nudRefreshRate"
		Me.nudRefreshRate.Size = New System.Drawing.Size(64, 20)
		Me.nudRefreshRate.TabIndex = 2
		Me.nudRefreshRate.Value = New Decimal(New Integer() {15, 0, 0, 0})
		'
		'chkFetchQuote
		'
		Me.chkFetchQuote.Location = New System.Drawing.Point(392, 8)
		Me.chkFetchQuote.Name = "chkFetchQuote"
		Me.chkFetchQuote.Size = New System.Drawing.Size(88, 16)
		Me.chkFetchQuote.TabIndex = 3
		Me.chkFetchQuote.Text = "Get Quote?"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(216, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(88, 16)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "Refresh rate :"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'StatusBar
		'
		Me.StatusBar.Location = New System.Drawing.Point(0, 398)
		Me.StatusBar.Name = "StatusBar"
		Me.StatusBar.Size = New System.Drawing.Size(504, 16)
		Me.StatusBar.TabIndex = 6
		'
		'frmMain
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(504, 414)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.StatusBar, Me.Label1, Me.chkFetchQuote, Me.nudRefreshRate, Me.txtSymbols, Me.lvwQuotes})
		Me.Name = "frmMain"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Stock Watcher"
		CType(Me.nudRefreshRate, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
