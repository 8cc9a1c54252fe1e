' A SOAP client proxy for a stock quote web service. StockQuotes derives from
' SoapHttpClientProtocol and exposes one operation, which sends a ticker string and turns the
' wrapped, literal XML response into an array of Quote objects. The blocking call and the
' Begin/End pair both run through the same "GetStockQuotes" method name. EndGetStockQuotes must
' receive the IAsyncResult that BeginGetStockQuotes returned. Quote is a plain holder whose string
' fields are filled by XML deserialization.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace StockWatch
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="StockQuotesSoap", [Namespace]:="http://quotes.example")>  _
    Public Class StockQuotes
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Every new instance starts at this endpoint, and callers may change Url before the
            ' first call.
            Me.Url = "http://quotes.example/WebServices/StockQuotes.asmx"
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quotes.example/GetQuotes", RequestElementName:="GetQuotes", RequestNamespace:="http://quotes.example", ResponseElementName:="GetQuotesResponse", ResponseNamespace:="http://quotes.example", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStockQuotes(ByVal QuoteTicker As String) As <System.Xml.Serialization.XmlArrayAttribute("GetQuotesResult"), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> Quote()
            ' Invoke looks up this method's SOAP attribute by name, serializes the arguments in
            ' array order and returns the deserialized outputs with the return value first; a SOAP
            ' fault surfaces as an exception.
            Dim results() As Object = Me.Invoke("GetStockQuotes", New Object() {QuoteTicker})
            Return CType(results(0),Quote())
        End Function
        
        '''<remarks/>
        Public Function BeginGetStockQuotes(ByVal QuoteTicker As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once; the callback runs when the response arrives and should pass the
            ' result to EndGetStockQuotes.
            Return Me.BeginInvoke("GetStockQuotes", New Object() {QuoteTicker}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetStockQuotes(ByVal asyncResult As System.IAsyncResult) As Quote()
            ' Blocks until the request finishes and rethrows any fault raised during the
            ' asynchronous call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Quote())
        End Function
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quotes.example")>  _
    Public Class Quote
        
        '''<remarks/>
        Public CompanyName As String
        
        '''<remarks/>
        Public StockTicker As String
        
        '''<remarks/>
        Public StockQuote As String
        
        '''<remarks/>
        Public LastUpdated As String
        
        '''<remarks/>
        Public Change As String
        
        '''<remarks/>
        Public OpenPrice As String
        
        '''<remarks/>
        Public DayHighPrice As String
        
        '''<remarks/>
        Public DayLowPrice As String
        
        '''<remarks/>
        Public Volume As String
        
        '''<remarks/>
        Public MarketCap As String
        
        '''<remarks/>
        Public YearRange As String
    End Class
    
End Namespace
