' Stand-in for the quote web service that StockWatch.StockQuotes calls. It answers the SOAP 1.1
' GetQuotes request with the quotes of quotes.txt beside it: one company a line, the fields of
' StockWatch.Quote in the order of Fields, separated by "|".
Public Module QuoteService

    Private Const ServiceNamespace As String = "http://quotes.example"
    Private ReadOnly Fields() As String = {"CompanyName", "StockTicker", "StockQuote", "LastUpdated", "Change", "OpenPrice", "DayHighPrice", "DayLowPrice", "Volume", "MarketCap", "YearRange"}

    ' Usage: QuoteService.exe PORT
    Sub Main(ByVal args() As String)
        Start(CInt(args(0)))
        Console.WriteLine("Quote service stand-in listening on port " & args(0))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ' Listens on every address at the port until the returned listener is stopped.
    Public Function Start(ByVal port As Integer) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://+:" & port & "/")
        listener.Start()
        listener.BeginGetContext(AddressOf Answer, listener)
        Return listener
    End Function

    Private Sub Answer(ByVal result As IAsyncResult)
        Dim listener As HttpListener = result.AsyncState
        Dim context As HttpListenerContext
        Try
            context = listener.EndGetContext(result)
        Catch ex As Exception
            ' The listener was stopped.
            Return
        End Try
        listener.BeginGetContext(AddressOf Answer, listener)

        Using response As HttpListenerResponse = context.Response
            If context.Request.Headers("SOAPAction") <> """" & ServiceNamespace & "/GetQuotes""" Then
                response.StatusCode = 400
                Return
            End If
            Dim request As New XmlDocument
            request.Load(context.Request.InputStream)
            Dim tickers As String = request.GetElementsByTagName("QuoteTicker", ServiceNamespace)(0).InnerText
            Dim quotes = IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quotes.txt")).Select(Function(line) line.Split("|"c)).ToArray()

            response.ContentType = "text/xml; charset=utf-8"
            Using writer As XmlWriter = XmlWriter.Create(response.OutputStream, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
                writer.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
                writer.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
                writer.WriteStartElement("GetQuotesResponse", ServiceNamespace)
                writer.WriteStartElement("GetQuotesResult", ServiceNamespace)
                For Each ticker As String In tickers.Split(New Char() {" "c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                    For Each values() As String In quotes
                        If String.Equals(values(1), ticker, StringComparison.OrdinalIgnoreCase) Then
                            writer.WriteStartElement("Quote", ServiceNamespace)
                            For i As Integer = 0 To Fields.Length - 1
                                writer.WriteElementString(Fields(i), ServiceNamespace, values(i))
                            Next
                            writer.WriteEndElement()
                        End If
                    Next
                Next
                writer.WriteEndDocument()
            End Using
        End Using
    End Sub
End Module
