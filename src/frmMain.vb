''' <summary>
''' A form that polls the quote service on a timer and shows each returned quote as a row of a list
''' view. It keeps the symbols, the polling switch and the refresh rate in the per-user settings
''' store between runs. Load restores those values, the checkbox switches the timer and the rate box
''' on or off together, and Closing writes them back. Each tick makes a blocking service call on the
''' UI thread.
''' </summary>
Public Class frmMain

    Public Sub New()
        MyBase.New()

        '
        'Required by the Windows Form Designer
        '
        InitializeComponent()
    End Sub

	Private Sub tmrGetQuote_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrGetQuote.Tick
		Dim objStockWatch As StockWatch.StockQuotes
		Dim objQuotes() As StockWatch.Quote
		Dim intLoop As Integer
		Dim objNewItem As ListViewItem

		' Blank or whitespace-only symbols skip the call entirely, so the rows from the previous
		' tick stay visible.
		If Trim(Me.txtSymbols.Text) = "" Then Return

		' The box is re-enabled at the end whatever happens, because every exception from the call
		' is caught below.
		Me.txtSymbols.Enabled = False
		Me.StatusBar.Text = "Getting quotes..."
		Me.lvwQuotes.Items.Clear()
		' Repaints now so the cleared list and status text show before the blocking call freezes
		' the form.
		Me.Update()

		objStockWatch = New StockWatch.StockQuotes
		Me.Update()
		Try
			objQuotes = objStockWatch.GetStockQuotes(Trim(Me.txtSymbols.Text))
			' An empty array has an upper bound of -1, so no rows are added; a Nothing result
			' throws, and the Catch reports it.
			For intLoop = 0 To objQuotes.GetUpperBound(0)
				' The ticker fills the first column, and the sub-items follow in this fixed order,
				' which sets the column positions.
				objNewItem = lvwQuotes.Items.Add(objQuotes(intLoop).StockTicker)

				objNewItem.SubItems.Add(objQuotes(intLoop).CompanyName)
				objNewItem.SubItems.Add(objQuotes(intLoop).StockQuote)
				objNewItem.SubItems.Add(objQuotes(intLoop).OpenPrice)
				objNewItem.SubItems.Add(objQuotes(intLoop).Change)
				objNewItem.SubItems.Add(objQuotes(intLoop).DayHighPrice)
				objNewItem.SubItems.Add(objQuotes(intLoop).DayLowPrice)
				objNewItem.SubItems.Add(objQuotes(intLoop).LastUpdated)
				objNewItem.SubItems.Add(objQuotes(intLoop).MarketCap)
				objNewItem.SubItems.Add(objQuotes(intLoop).Volume)
				' Drops the last character, so a 7-character range shows 6 characters; an empty or
				' missing range shows blank.
				objNewItem.SubItems.Add(Strings.Left(objQuotes(intLoop).YearRange, Math.Max(Len(objQuotes(intLoop).YearRange) - 1, 0)))
			Next
			Me.StatusBar.Text = ""
		Catch ex As Exception
			' An unreachable service or a fault leaves its message in the status bar until the next tick.
			Me.StatusBar.Text = ex.Message
		End Try

		objStockWatch = Nothing

		Me.txtSymbols.Enabled = True
	End Sub

	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.txtSymbols.Text = GetSetting(Application.ProductName, "Settings", "Symbols", "")
		' Only the exact text "False", which CStr writes for a False Boolean, leaves the box
		' unchecked; any other stored text checks it.
		If GetSetting(Application.ProductName, "Settings", "ShouldGetQuote", "False") = "False" Then
			Me.chkFetchQuote.CheckState = CheckState.Unchecked
		Else
			Me.chkFetchQuote.CheckState = CheckState.Checked
		End If
		' The stored text is converted to Decimal. Setting Value also raises ValueChanged, so the
		' timer interval is set twice.
		Me.nudRefreshRate.Value = GetSetting(Application.ProductName, "Settings", "RefreshRate", "15")
		Me.tmrGetQuote.Interval = Me.nudRefreshRate.Value * 1000
	End Sub

	Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		SaveSetting(Application.ProductName, "Settings", "Symbols", Trim(Me.txtSymbols.Text))
		SaveSetting(Application.ProductName, "Settings", "ShouldGetQuote", CStr(Me.chkFetchQuote.Checked))
		SaveSetting(Application.ProductName, "Settings", "RefreshRate", Me.nudRefreshRate.Value)
	End Sub

	Private Sub nudRefreshRate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRefreshRate.ValueChanged
		' Seconds become milliseconds, for example 15 becomes 15000.
		Me.tmrGetQuote.Interval = Me.nudRefreshRate.Value * 1000
	End Sub

	Private Sub chkFetchQuote_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFetchQuote.CheckedChanged
		' The CheckState converts to Boolean: Unchecked gives False, while Checked and
		' Indeterminate give True.
		Me.nudRefreshRate.Enabled = Me.chkFetchQuote.CheckState
		Me.tmrGetQuote.Enabled = Me.chkFetchQuote.CheckState
	End Sub

	'Whenever keyboard focus leaves the refresh rate box, update
	'the tmrGetQuote Interval based on user input
	Private Sub nudRefreshRate_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles nudRefreshRate.Leave
		Me.tmrGetQuote.Interval = Me.nudRefreshRate.Value * 1000
	End Sub
End Class
