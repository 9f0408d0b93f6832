' Stand-in for the purchase-registration server, which can't be had here (a licence server). It listens
' on this machine at the address that the add-in's app.config names, prints the customer code and
' computer name of each IsUserCodeDefined request, and always refuses: its reply holds no rows.
Imports System.Net
Imports System.Xml

Public Module LicenceServer
    Public Const Address As String = "http://localhost:8731/"
    Public Requests As Integer

    Public Sub Main()
        Call Start()
        Console.WriteLine("Licence server stand-in listening at " & Address)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>
    ''' Answers on a background thread, so that a test can run the stand-in inside its own process.
    ''' </summary>
    Public Sub Start()
        Dim objListener As New HttpListener
        objListener.Prefixes.Add(Address)
        objListener.Start()
        Dim thrAnswer As New Threading.Thread(
            Sub()
                Do
                    Call Answer(objListener.GetContext())
                Loop
            End Sub) With {.IsBackground = True}
        thrAnswer.Start()
    End Sub

    Private Sub Answer(ByVal pobjContext As HttpListenerContext)
        Const strTempUri As String = "http://tempuri.org/"
        Dim objRequest As New XmlDocument
        objRequest.Load(pobjContext.Request.InputStream)
        Requests += 1
        Console.WriteLine("IsUserCodeDefined: customer code " & objRequest.GetElementsByTagName("pstrCustCode", strTempUri)(0)?.InnerText &
                          ", computer " & objRequest.GetElementsByTagName("pstrCompName", strTempUri)(0)?.InnerText)

        Dim objTable As New Data.DataTable("Customers")
        objTable.Columns.Add("CustCode")
        pobjContext.Response.ContentType = "text/xml; charset=utf-8"
        Using objWriter As XmlWriter = XmlWriter.Create(pobjContext.Response.OutputStream)
            objWriter.WriteStartElement("s", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
            objWriter.WriteStartElement("s", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
            objWriter.WriteStartElement("IsUserCodeDefinedResponse", strTempUri)
            objWriter.WriteStartElement("IsUserCodeDefinedResult", strTempUri)
            objTable.WriteXmlSchema(objWriter)
            objTable.WriteXml(objWriter, Data.XmlWriteMode.DiffGram)
            objWriter.WriteEndDocument()
        End Using
        pobjContext.Response.Close()
    End Sub
End Module
