' Fetches quotes from the quote service stand-in, run in this process on a loopback port.
Public Class QuoteTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts its own listener on this port
    ''' and Dispose closes it. The tests run one at a time, so the fixed port is not shared between
    ''' tests. Port + 1 serves as a port with no listener.
    ''' </summary>
    Private Const Port As Integer = 8731
    Private ReadOnly listener As HttpListener = Stubs.QuoteService.Start(Port)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener makes the stub's pending EndGetContext throw, which ends its accept
        ' loop.
        listener.Close()
    End Sub

    ' Shows the window, lets one tick fetch the symbols through the proxy port, then hands it to check.
    Private Sub FetchInTheWindow(ByVal proxyPort As Integer, ByVal symbols As String, ByVal check As Action(Of frmMain))
        ' The old proxy is kept so Finally can restore it for the other tests.
        Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
        ' The test relies on the window's requests going through the default proxy, so they reach
        ' whatever listens at proxyPort, whatever host they name.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & proxyPort)
        Try
            Using form As New frmMain
                form.Show()
                ' Removing this row is the sign that a tick has rebuilt the list. Pump stops as
                ' soon as it is gone, or after 5 seconds.
                Dim old As ListViewItem = form.lvwQuotes.Items.Add("OLD")
                form.txtSymbols.Text = symbols
                form.nudRefreshRate.Value = 1
                form.chkFetchQuote.Checked = True
                FormTests.Pump(5000, Function() Not form.lvwQuotes.Items.Contains(old))
                ' Unchecking stops the timer, so no further tick refetches while check runs.
                form.chkFetchQuote.Checked = False
                check(form)
            End Using
        Finally
            WebRequest.DefaultWebProxy = proxy
        End Try
    End Sub

    <Fact>
    Public Sub FetchListsTheKnownQuotesInTheWindow()
        ' The symbols mix case, commas and spaces, all of which the stub accepts. NOPE has no line
        ' in quotes.txt and so adds no row, while the rows keep the requested order.
        FetchInTheWindow(Port, "acme, NOPE zeta newco",
            Sub(form)
                ' Each row becomes the texts of its subitems, the first being the item's own text.
                Dim rows = form.lvwQuotes.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(cell) cell.Text))
                Assert.Equal({
                    New String() {"ACME", "Acme Anvil Works", "42.10", "41.75", "+0.35", "42.50", "41.60", "12/14/2026 4:00 PM", "3.2B", "1250300", "31.20 - 45.8"},
                    New String() {"ZETA", "Zeta Widgets Inc", "7.85", "7.97", "-0.12", "8.02", "7.80", "12/14/2026 4:00 PM", "410.5M", "884100", "6.10 - 9.9"},
                    New String() {"NEWCO", "Newco Listings Ltd", "10.00", "10.00", "+0.00", "10.00", "10.00", "12/14/2026 4:00 PM", "20.0M", "5000", ""}}, rows)
                ' An empty status bar means no error was reported.
                Assert.Equal("", form.StatusBar.Text)
                Assert.True(form.txtSymbols.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub UnreachableServiceIsShownAndFreesTheSymbols()
        ' Nothing listens on Port + 1, so the connection is refused. The list must end up empty
        ' because Pump waits for the OLD row to go.
        FetchInTheWindow(Port + 1, "ACME",
            Sub(form)
                Assert.Empty(form.lvwQuotes.Items)
                Assert.True(form.txtSymbols.Enabled)
                Assert.Contains("refused", form.StatusBar.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ClientReturnsTheKnownQuotesBlockingAndAsynchronously()
        ' The client calls the stub directly. The stub ignores the path and checks only the
        ' SOAPAction header.
        Dim client As New StockWatch.StockQuotes With {.Url = "http://127.0.0.1:" & Port & "/WebServices/StockQuotes.asmx"}

        Dim quotes() As StockWatch.Quote = client.GetStockQuotes("zeta NOPE acme")
        Assert.Equal({"ZETA", "ACME"}, quotes.Select(Function(quote) quote.StockTicker))
        Assert.Equal({"Zeta Widgets Inc", "Acme Anvil Works"}, quotes.Select(Function(quote) quote.CompanyName))

        ' With no callback or state, EndGetStockQuotes waits for the call to finish and returns
        ' the same array as the blocking call.
        quotes = client.EndGetStockQuotes(client.BeginGetStockQuotes("zeta NOPE acme", Nothing, Nothing))
        Assert.Equal({"ZETA", "ACME"}, quotes.Select(Function(quote) quote.StockTicker))
        ' A request with no known ticker must give an empty array, not Nothing, for Assert.Empty
        ' to pass.
        Assert.Empty(client.GetStockQuotes("NOPE"))
    End Sub
End Class
