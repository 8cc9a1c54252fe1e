' Fetches quotes from the quote service stand-in, run in this process on a loopback port.
Public Class QuoteTests
    Implements IDisposable

    Private Const Port As Integer = 8731
    Private ReadOnly listener As HttpListener = Stubs.QuoteService.Start(Port)

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub

    <Fact>
    Public Sub FetchListsTheKnownQuotesInTheWindow()
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & Port)
        Try
            Using form As New frmMain
                form.Show()
                form.txtSymbols.Text = "acme, NOPE zeta newco"
                form.nudRefreshRate.Value = 1
                form.chkFetchQuote.Checked = True
                FormTests.Pump(5000, Function() form.lvwQuotes.Items.Count > 0)
                form.chkFetchQuote.Checked = False

                Dim rows = form.lvwQuotes.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text))
                Assert.Equal({
                    New String() {"ACME", "Acme Anvil Works", "42.10", "41.75", "+0.35", "42.50", "41.60", "12/14/2026 4:00 PM", "3.2B", "1250300", "31.20 - 45.8"},
                    New String() {"ZETA", "Zeta Widgets Inc", "7.85", "7.97", "-0.12", "8.02", "7.80", "12/14/2026 4:00 PM", "410.5M", "884100", "6.10 - 9.9"},
                    New String() {"NEWCO", "Newco Listings Ltd", "10.00", "10.00", "+0.00", "10.00", "10.00", "12/14/2026 4:00 PM", "20.0M", "5000", ""}}, rows)
                Assert.Equal("", form.StatusBar.Text)
                Assert.True(form.txtSymbols.Enabled)
            End Using
        Finally
            WebRequest.DefaultWebProxy = proxy
        End Try
    End Sub

    <Fact>
    Public Sub UnreachableServiceIsShownAndFreesTheSymbols()
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & (Port + 1))
        Try
            Using form As New frmMain
                form.Show()
                form.lvwQuotes.Items.Add("OLD")
                form.txtSymbols.Text = "ACME"
                form.nudRefreshRate.Value = 1
                form.chkFetchQuote.Checked = True
                FormTests.Pump(5000, Function() form.lvwQuotes.Items.Count = 0 AndAlso form.txtSymbols.Enabled)
                form.chkFetchQuote.Checked = False

                Assert.Empty(form.lvwQuotes.Items)
                Assert.True(form.txtSymbols.Enabled)
                Assert.Contains("refused", form.StatusBar.Text)
            End Using
        Finally
            WebRequest.DefaultWebProxy = proxy
        End Try
    End Sub

    <Fact>
    Public Sub ClientReturnsTheKnownQuotesBlockingAndAsynchronously()
        Dim client As New StockWatch.StockQuotes With {.Url = "http://127.0.0.1:" & Port & "/WebServices/StockQuotes.asmx"}

        Dim quotes() As StockWatch.Quote = client.GetStockQuotes("zeta NOPE acme")
        Assert.Equal({"ZETA", "ACME"}, quotes.Select(Function(quote) quote.StockTicker))
        Assert.Equal({"Zeta Widgets Inc", "Acme Anvil Works"}, quotes.Select(Function(quote) quote.CompanyName))

        quotes = client.EndGetStockQuotes(client.BeginGetStockQuotes("zeta NOPE acme", Nothing, Nothing))
        Assert.Equal({"ZETA", "ACME"}, quotes.Select(Function(quote) quote.StockTicker))
        Assert.Empty(client.GetStockQuotes("NOPE"))
    End Sub
End Class
