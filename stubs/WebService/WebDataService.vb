' Replacement for the maker's web service behind the add-in's SSwebservicesAZ.WebData proxy: a SOAP 1.1
' (document/literal, wrapped) server on 127.0.0.1 answering the proxy's 11 operations, keeping its data in
' one DataSet XML file. Usage: WebDataService.exe [--port 8731] [--data <running data file>]
' The running data file starts as a copy of webdata.xml beside the program.
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Namespace WebDataService

    Public Module Program

        Private Const Ns As String = "http://webservicesaz.melviza.com/"
        Private Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

        Private mData As DataSet
        Private mDataPath As String

        Public Function Main(args As String()) As Integer
            Dim port As Integer = 8731
            Dim exeDir As String = AppDomain.CurrentDomain.BaseDirectory
            mDataPath = Path.Combine(exeDir, "webdata.running.xml")
            For i As Integer = 0 To args.Length - 2
                If args(i) = "--port" Then port = Integer.Parse(args(i + 1))
                If args(i) = "--data" Then mDataPath = Path.GetFullPath(args(i + 1))
            Next
            If Not File.Exists(mDataPath) Then File.Copy(Path.Combine(exeDir, "webdata.xml"), mDataPath)
            mData = NewDataSet()
            mData.ReadXml(mDataPath, XmlReadMode.IgnoreSchema)
            mData.AcceptChanges()

            Dim listener As New HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            Console.WriteLine("WebDataService listening on http://127.0.0.1:" & port & "/WebData.asmx, data " & mDataPath)
            Do
                Dim ctx As HttpListenerContext = listener.GetContext()
                Try
                    Answer(ctx)
                Catch ex As Exception
                    Console.Error.WriteLine(ex.ToString())
                End Try
            Loop
        End Function

        ' The tables the service holds; the data file carries their rows.
        Private Function NewDataSet() As DataSet
            Dim ds As New DataSet("WebData")
            AddTable(ds, "ProductGroup", "ProductGroupCode", "ProductGroupName")
            AddTable(ds, "Product", "ProductCode", "ProductName", "ProductGroupCode")
            AddTable(ds, "DownloadItem", "DownloadItemID:Int32", "ItemName", "FileName", "ProductCode")
            AddTable(ds, "NetworkLocation", "DomainName", "ProductCode", "NetworkLocation")
            AddTable(ds, "WebEnquiry", "EnquiryDate:DateTime", "EnquirerName", "EnquirerEmail", "EnquiryMessage")
            AddTable(ds, "WebDownload", "DownloadDate:DateTime", "DownloaderName", "DownloaderEmail", "DownloaderMessage", "DownloadItemID:Int32")
            Return ds
        End Function

        Private Sub AddTable(ds As DataSet, name As String, ParamArray columns As String())
            Dim dt As DataTable = ds.Tables.Add(name)
            For Each c As String In columns
                Dim parts As String() = c.Split(":"c)
                dt.Columns.Add(parts(0), If(parts.Length = 1, GetType(String), Type.GetType("System." & parts(1))))
            Next
        End Sub

        Private Sub Answer(ctx As HttpListenerContext)
            Dim request As New XmlDocument()
            Dim op As XmlElement = Nothing
            If ctx.Request.HttpMethod = "POST" Then
                request.Load(ctx.Request.InputStream)
                Dim body As XmlNode = request.DocumentElement.Item("Body", SoapNs)
                If body IsNot Nothing Then
                    For Each n As XmlNode In body.ChildNodes
                        If n.NodeType = XmlNodeType.Element Then op = CType(n, XmlElement) : Exit For
                    Next
                End If
            End If
            Dim action As String = If(ctx.Request.Headers("SOAPAction"), "").Trim(""""c)
            If op Is Nothing OrElse op.NamespaceURI <> Ns OrElse action <> Ns & op.LocalName Then
                WriteFault(ctx, "The request is not a SOAP 1.1 call of this service.")
                Return
            End If

            Dim result As Object
            SyncLock mData
                Select Case op.LocalName
                    Case "GetProductTable" : result = mData.Tables("Product").Copy()
                    Case "GetProductGroupTable" : result = mData.Tables("ProductGroup").Copy()
                    Case "GetDownloadItems" : result = mData.Tables("DownloadItem").Copy()
                    Case "SaveNetworkLocation"
                        Dim found As DataRow = FindLocation(Arg(op, "strDomainName"), Arg(op, "strProductCode"))
                        If found Is Nothing Then
                            mData.Tables("NetworkLocation").Rows.Add(Arg(op, "strDomainName"), Arg(op, "strProductCode"), Arg(op, "strNetworkLocation"))
                        Else
                            found("NetworkLocation") = Arg(op, "strNetworkLocation")
                        End If
                        Save()
                        result = True
                    Case "GetNetworkLocation"
                        Dim found As DataRow = FindLocation(Arg(op, "strDomainName"), Arg(op, "strProductCode"))
                        result = If(found Is Nothing, "", CStr(found("NetworkLocation")))
                    Case "SaveWebEnquiry"
                        mData.Tables("WebEnquiry").Rows.Add(DateArg(op, "dtEnquiryDate"), Arg(op, "strEnquirerName"), Arg(op, "strEnquirerEmail"), Arg(op, "strEnquiryMessage"))
                        Save()
                        result = True
                    Case "SaveWebDownloadDetails"
                        Dim id As Integer = XmlConvert.ToInt32(Arg(op, "intDownloadItemID"))
                        If mData.Tables("DownloadItem").Select("DownloadItemID = " & id).Length = 0 Then
                            result = False
                        Else
                            mData.Tables("WebDownload").Rows.Add(DateArg(op, "dtDownloadDate"), Arg(op, "strDownloaderName"), Arg(op, "strDownloaderEmail"), Arg(op, "strDownloaderMessage"), id)
                            Save()
                            result = True
                        End If
                    ' Licences and authorisation codes stay in force: these always refuse.
                    Case "SaveAuthCode", "SaveLicenceToSupportDB" : result = False
                    Case "CheckAuthCode" : result = "The authorisation code is not valid."
                    Case "GetSupportStatusForLicenceNo" : result = "The licence number is not valid."
                    Case Else
                        WriteFault(ctx, "Unknown operation " & op.LocalName & ".")
                        Return
                End Select
            End SyncLock
            WriteResponse(ctx, op.LocalName, result)
        End Sub

        Private Function FindLocation(domain As String, product As String) As DataRow
            For Each r As DataRow In mData.Tables("NetworkLocation").Rows
                If String.Equals(CStr(r("DomainName")), domain, StringComparison.OrdinalIgnoreCase) AndAlso
                   String.Equals(CStr(r("ProductCode")), product, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        Private Function Arg(op As XmlElement, name As String) As String
            Dim e As XmlElement = op.Item(name, Ns)
            Return If(e Is Nothing, "", e.InnerText)
        End Function

        Private Function DateArg(op As XmlElement, name As String) As DateTime
            Return XmlConvert.ToDateTime(Arg(op, name), XmlDateTimeSerializationMode.RoundtripKind)
        End Function

        Private Sub Save()
            mData.WriteXml(mDataPath, XmlWriteMode.IgnoreSchema)
            mData.AcceptChanges()
        End Sub

        ' <opResponse><opResult>value</opResult></opResponse>; a DataTable is written as XmlSerializer
        ' writes it (schema + diffgram).
        Private Sub WriteResponse(ctx As HttpListenerContext, opName As String, result As Object)
            Dim buffer As New MemoryStream()
            Using w As XmlWriter = XmlWriter.Create(buffer, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
                w.WriteStartDocument()
                w.WriteStartElement("soap", "Envelope", SoapNs)
                w.WriteAttributeString("xmlns", "xsi", Nothing, "http://www.w3.org/2001/XMLSchema-instance")
                w.WriteAttributeString("xmlns", "xsd", Nothing, "http://www.w3.org/2001/XMLSchema")
                w.WriteStartElement("Body", SoapNs)
                w.WriteStartElement(opName & "Response", Ns)
                w.WriteStartElement(opName & "Result", Ns)
                If TypeOf result Is DataTable Then
                    CType(result, IXmlSerializable).WriteXml(w)
                ElseIf TypeOf result Is Boolean Then
                    w.WriteString(XmlConvert.ToString(CBool(result)))
                Else
                    w.WriteString(CStr(result))
                End If
                w.WriteEndDocument()
            End Using
            Send(ctx, 200, buffer.ToArray())
        End Sub

        Private Sub WriteFault(ctx As HttpListenerContext, message As String)
            Dim buffer As New MemoryStream()
            Using w As XmlWriter = XmlWriter.Create(buffer, New XmlWriterSettings With {.Encoding = New UTF8Encoding(False)})
                w.WriteStartDocument()
                w.WriteStartElement("soap", "Envelope", SoapNs)
                w.WriteStartElement("Body", SoapNs)
                w.WriteStartElement("Fault", SoapNs)
                w.WriteElementString("faultcode", "soap:Client")
                w.WriteElementString("faultstring", message)
                w.WriteEndDocument()
            End Using
            Send(ctx, 500, buffer.ToArray())
        End Sub

        Private Sub Send(ctx As HttpListenerContext, status As Integer, bytes As Byte())
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.ContentLength64 = bytes.Length
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.OutputStream.Close()
        End Sub

    End Module

End Namespace
