' Calls a remote SOAP web service for product and product-group tables, network locations per
' domain and product, auth codes, licence support records and status, download items, and web
' enquiry and download records. Each operation has a blocking method that hands its arguments to
' Invoke and casts the first value of the reply. It also has a pair of Async overloads that start
' the same call and later raise a matching Completed event through a private handler. The endpoint
' is read from application settings in the constructor. Url and UseDefaultCredentials are shadowed
' so that default credentials switched on automatically for a localhost endpoint are switched off
' again when the endpoint moves elsewhere, unless the caller set them. The only state shared
' across calls is that credential flag and one lazily created completion delegate per operation.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace SSwebservicesAZ
    
    ''' <summary>
    ''' The binding attribute sets the XML namespace that every per-method SOAP attribute below
    ''' repeats, so a namespace change has to be made in all of them together for requests to stay
    ''' consistent with the binding.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebDataSoap", [Namespace]:="http://webservicesaz.melviza.com/")>  _
    Public Class WebData
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' These fields hold one completion delegate per operation. Each is created on its first
        ''' Async call and reused by every later call for that operation. Each one points at the
        ''' private handler that turns the raw reply into that operation's typed Completed event.
        ''' </summary>
        Private GetProductTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductGroupTableOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveNetworkLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetNetworkLocationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveAuthCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CheckAuthCodeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveLicenceToSupportDBOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetSupportStatusForLicenceNoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDownloadItemsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveWebEnquiryOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveWebDownloadDetailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays False only when the constructor itself chose default credentials for a localhost
        ''' endpoint. Any later assignment through the shadowed UseDefaultCredentials property sets
        ''' it True, and nothing sets it back to False after construction.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Reads the endpoint from settings and then picks credentials. A localhost endpoint on
        ''' port 1024 or above gets default credentials, marked as an automatic choice. Any other
        ''' endpoint keeps the base default but is marked as explicit, so later Url changes never
        ''' touch its credentials.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below. That setter only clears
            ' credentials if the previous base Url was already a local endpoint.
            Me.Url = Global.FenbeNix.DataMining.My.MySettings.Default.SuddenSuite_XL_com_melviza_webservicesaz_WebData
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Goes through the shadowed property, whose setter also sets the flag to True.
                Me.UseDefaultCredentials = true
                ' Must come after the line above. Otherwise the True written by the shadowed
                ' setter would stay, and the Url setter could never undo this automatic choice.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Marking a remote endpoint as explicit means a later switch to or from localhost
                ' leaves UseDefaultCredentials exactly as the caller has it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows, not Overrides. The credential reset only happens when Url is set through a
        ''' WebData reference; setting it through a variable typed as the base protocol class goes
        ''' straight to the base property with no reset.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: the constructor chose a localhost endpoint on port 8080 automatically,
                ' and Url is then set to a remote host. All three tests are True, so default
                ' credentials are dropped. If the caller had assigned UseDefaultCredentials, or
                ' the new address is also local, credentials are left alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False. Going through
                    ' Me.UseDefaultCredentials would wrongly mark this reset as an explicit
                    ' choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The old value is read by the test above, so the base Url is replaced only after
                ' that test.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, even of the current value, counts as explicit and stops the Url setter's
        ''' automatic reset for the rest of this instance's life.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised from its private handler once the matching Async call
        ''' finishes, and only when at least one handler is attached. It carries the reply values,
        ''' any error, the cancellation flag and the userState given to the Async call.
        ''' </summary>
        Public Event GetProductTableCompleted As GetProductTableCompletedEventHandler
        
        Public Event GetProductGroupTableCompleted As GetProductGroupTableCompletedEventHandler
        
        Public Event SaveNetworkLocationCompleted As SaveNetworkLocationCompletedEventHandler
        
        Public Event GetNetworkLocationCompleted As GetNetworkLocationCompletedEventHandler
        
        Public Event SaveAuthCodeCompleted As SaveAuthCodeCompletedEventHandler
        
        Public Event CheckAuthCodeCompleted As CheckAuthCodeCompletedEventHandler
        
        Public Event SaveLicenceToSupportDBCompleted As SaveLicenceToSupportDBCompletedEventHandler
        
        Public Event GetSupportStatusForLicenceNoCompleted As GetSupportStatusForLicenceNoCompletedEventHandler
        
        Public Event GetDownloadItemsCompleted As GetDownloadItemsCompletedEventHandler
        
        Public Event SaveWebEnquiryCompleted As SaveWebEnquiryCompletedEventHandler
        
        Public Event SaveWebDownloadDetailsCompleted As SaveWebDownloadDetailsCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal wrapped: the arguments become child elements of a request element named
        ''' after the operation, in parameter order and with the parameter names. The SOAP action is
        ''' the namespace followed by the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/GetProductTable", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductTable() As System.Data.DataTable
            ' Invoke finds this method's SOAP attribute by the name passed, so the string must
            ' match the method's own name. The zero-length array means the request element has no
            ' children. A SOAP fault or transport failure comes back as an exception from Invoke,
            ' not as a value in results.
            Dim results() As Object = Me.Invoke("GetProductTable", New Object(-1) {})
            ' The reply array holds the deserialized return value at index 0. A null value gives
            ' Nothing, and a value of another type throws InvalidCastException.
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetProductTableAsync()
            ' With Nothing as userState, the Completed event's UserState is Nothing, so handlers
            ' cannot tell concurrent calls apart by it.
            Me.GetProductTableAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetProductTableAsync(ByVal userState As Object)
            ' Creating the delegate once keeps a single instance for every GetProductTable call
            ' from this client.
            If (Me.GetProductTableOperationCompleted Is Nothing) Then
                Me.GetProductTableOperationCompleted = AddressOf Me.OnGetProductTableOperationCompleted
            End If
            ' InvokeAsync returns at once. The completion delegate is posted back through the
            ' synchronization context captured when the call started, so in a UI application the
            ' Completed event runs on the thread that made the call.
            Me.InvokeAsync("GetProductTable", New Object(-1) {}, Me.GetProductTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductTableOperationCompleted(ByVal arg As Object)
            ' The hidden backing field that VB creates for the event is Nothing when no handler is
            ' attached. In that case the reply, or its error, is dropped without notice.
            If (Not (Me.GetProductTableCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs as the callback argument. Its
                ' Results array is the same shape the blocking method indexes, with the return
                ' value at index 0.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductTableCompleted(Me, New GetProductTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/GetProductGroupTable", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductGroupTable() As System.Data.DataTable
            ' Same request shape as GetProductTable: no arguments, and a DataTable expected at
            ' index 0 of the reply.
            Dim results() As Object = Me.Invoke("GetProductGroupTable", New Object(-1) {})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetProductGroupTableAsync()
            Me.GetProductGroupTableAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetProductGroupTableAsync(ByVal userState As Object)
            If (Me.GetProductGroupTableOperationCompleted Is Nothing) Then
                Me.GetProductGroupTableOperationCompleted = AddressOf Me.OnGetProductGroupTableOperationCompleted
            End If
            ' Shares no delegate with other operations, so the handler raised is always
            ' GetProductGroupTableCompleted.
            Me.InvokeAsync("GetProductGroupTable", New Object(-1) {}, Me.GetProductGroupTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductGroupTableOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the finished call is ignored here.
            If (Not (Me.GetProductGroupTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductGroupTableCompleted(Me, New GetProductGroupTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/SaveNetworkLocation", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveNetworkLocation(ByVal strDomainName As String, ByVal strProductCode As String, ByVal strNetworkLocation As String) As Boolean
            ' Array positions must follow the parameter order domain, product code, network
            ' location, because Invoke pairs values with parameters by position.
            Dim results() As Object = Me.Invoke("SaveNetworkLocation", New Object() {strDomainName, strProductCode, strNetworkLocation})
            ' The service's Boolean reply is returned as it stands; this client adds no checks of
            ' its own.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveNetworkLocationAsync(ByVal strDomainName As String, ByVal strProductCode As String, ByVal strNetworkLocation As String)
            Me.SaveNetworkLocationAsync(strDomainName, strProductCode, strNetworkLocation, Nothing)
        End Sub
        
        Public Overloads Sub SaveNetworkLocationAsync(ByVal strDomainName As String, ByVal strProductCode As String, ByVal strNetworkLocation As String, ByVal userState As Object)
            If (Me.SaveNetworkLocationOperationCompleted Is Nothing) Then
                Me.SaveNetworkLocationOperationCompleted = AddressOf Me.OnSaveNetworkLocationOperationCompleted
            End If
            ' The arguments are captured into the array now, so changing the caller's variables
            ' after this line does not change the request.
            Me.InvokeAsync("SaveNetworkLocation", New Object() {strDomainName, strProductCode, strNetworkLocation}, Me.SaveNetworkLocationOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveNetworkLocationOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveNetworkLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through unchanged, so a handler must check them
                ' before using the result.
                RaiseEvent SaveNetworkLocationCompleted(Me, New SaveNetworkLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/GetNetworkLocation", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNetworkLocation(ByVal strDomainName As String, ByVal strProductCode As String) As String
            ' Only two of the three values used by SaveNetworkLocation are sent; the location
            ' itself is the reply.
            Dim results() As Object = Me.Invoke("GetNetworkLocation", New Object() {strDomainName, strProductCode})
            ' The reply is cast to String, and a null element yields Nothing rather than an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetNetworkLocationAsync(ByVal strDomainName As String, ByVal strProductCode As String)
            Me.GetNetworkLocationAsync(strDomainName, strProductCode, Nothing)
        End Sub
        
        Public Overloads Sub GetNetworkLocationAsync(ByVal strDomainName As String, ByVal strProductCode As String, ByVal userState As Object)
            If (Me.GetNetworkLocationOperationCompleted Is Nothing) Then
                Me.GetNetworkLocationOperationCompleted = AddressOf Me.OnGetNetworkLocationOperationCompleted
            End If
            ' The same two strings, in the same order, as the blocking call.
            Me.InvokeAsync("GetNetworkLocation", New Object() {strDomainName, strProductCode}, Me.GetNetworkLocationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNetworkLocationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetNetworkLocationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetNetworkLocationCompleted(Me, New GetNetworkLocationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/SaveAuthCode", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveAuthCode(ByVal strAuthCode As String, ByVal strEmail As String, ByVal strProductCode As String, ByVal strExpiryDate As String) As Boolean
            ' The expiry date travels as a plain string, not a Date. Its format is whatever the
            ' caller builds, and nothing here parses or validates it.
            Dim results() As Object = Me.Invoke("SaveAuthCode", New Object() {strAuthCode, strEmail, strProductCode, strExpiryDate})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveAuthCodeAsync(ByVal strAuthCode As String, ByVal strEmail As String, ByVal strProductCode As String, ByVal strExpiryDate As String)
            Me.SaveAuthCodeAsync(strAuthCode, strEmail, strProductCode, strExpiryDate, Nothing)
        End Sub
        
        Public Overloads Sub SaveAuthCodeAsync(ByVal strAuthCode As String, ByVal strEmail As String, ByVal strProductCode As String, ByVal strExpiryDate As String, ByVal userState As Object)
            If (Me.SaveAuthCodeOperationCompleted Is Nothing) Then
                Me.SaveAuthCodeOperationCompleted = AddressOf Me.OnSaveAuthCodeOperationCompleted
            End If
            ' The four strings are sent in the same positions as in the blocking call: code,
            ' email, product code, expiry.
            Me.InvokeAsync("SaveAuthCode", New Object() {strAuthCode, strEmail, strProductCode, strExpiryDate}, Me.SaveAuthCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveAuthCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveAuthCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only if SaveAuthCodeCompleted has a handler, with this client as sender.
                RaiseEvent SaveAuthCodeCompleted(Me, New SaveAuthCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/CheckAuthCode", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckAuthCode(ByVal strAuthCode As String) As String
            ' A single-element array; the reply at index 0 is cast to String.
            Dim results() As Object = Me.Invoke("CheckAuthCode", New Object() {strAuthCode})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CheckAuthCodeAsync(ByVal strAuthCode As String)
            Me.CheckAuthCodeAsync(strAuthCode, Nothing)
        End Sub
        
        Public Overloads Sub CheckAuthCodeAsync(ByVal strAuthCode As String, ByVal userState As Object)
            If (Me.CheckAuthCodeOperationCompleted Is Nothing) Then
                Me.CheckAuthCodeOperationCompleted = AddressOf Me.OnCheckAuthCodeOperationCompleted
            End If
            ' Passing the same userState to CancelAsync later targets this call.
            Me.InvokeAsync("CheckAuthCode", New Object() {strAuthCode}, Me.CheckAuthCodeOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckAuthCodeOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckAuthCodeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments carry the same Results array as the synchronous reply, plus
                ' Error, Cancelled and UserState.
                RaiseEvent CheckAuthCodeCompleted(Me, New CheckAuthCodeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/SaveLicenceToSupportDB", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveLicenceToSupportDB(ByVal strLicenceName As String, ByVal strLicenceNo As String, ByVal dtInvoiceDate As Date, ByVal strPaidDate As String, ByVal intDaysGrace As Integer) As Boolean
            ' Mixed argument types: the invoice date is serialized as an XML dateTime, the paid
            ' date as text, and the days of grace as an integer. All five positions must match the
            ' method's parameter order.
            Dim results() As Object = Me.Invoke("SaveLicenceToSupportDB", New Object() {strLicenceName, strLicenceNo, dtInvoiceDate, strPaidDate, intDaysGrace})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveLicenceToSupportDBAsync(ByVal strLicenceName As String, ByVal strLicenceNo As String, ByVal dtInvoiceDate As Date, ByVal strPaidDate As String, ByVal intDaysGrace As Integer)
            Me.SaveLicenceToSupportDBAsync(strLicenceName, strLicenceNo, dtInvoiceDate, strPaidDate, intDaysGrace, Nothing)
        End Sub
        
        Public Overloads Sub SaveLicenceToSupportDBAsync(ByVal strLicenceName As String, ByVal strLicenceNo As String, ByVal dtInvoiceDate As Date, ByVal strPaidDate As String, ByVal intDaysGrace As Integer, ByVal userState As Object)
            If (Me.SaveLicenceToSupportDBOperationCompleted Is Nothing) Then
                Me.SaveLicenceToSupportDBOperationCompleted = AddressOf Me.OnSaveLicenceToSupportDBOperationCompleted
            End If
            ' Date and Integer values are boxed into the Object array, and the same order is kept
            ' as in the blocking call.
            Me.InvokeAsync("SaveLicenceToSupportDB", New Object() {strLicenceName, strLicenceNo, dtInvoiceDate, strPaidDate, intDaysGrace}, Me.SaveLicenceToSupportDBOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveLicenceToSupportDBOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveLicenceToSupportDBCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Follows the same null-check and cast pattern as every other completion handler
                ' in this class.
                RaiseEvent SaveLicenceToSupportDBCompleted(Me, New SaveLicenceToSupportDBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/GetSupportStatusForLicenceNo", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSupportStatusForLicenceNo(ByVal strLicenceNumber As String, ByVal strProgramName As String) As String
            ' Licence number first, then program name; swapping them would send each value under
            ' the other's element name.
            Dim results() As Object = Me.Invoke("GetSupportStatusForLicenceNo", New Object() {strLicenceNumber, strProgramName})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetSupportStatusForLicenceNoAsync(ByVal strLicenceNumber As String, ByVal strProgramName As String)
            Me.GetSupportStatusForLicenceNoAsync(strLicenceNumber, strProgramName, Nothing)
        End Sub
        
        Public Overloads Sub GetSupportStatusForLicenceNoAsync(ByVal strLicenceNumber As String, ByVal strProgramName As String, ByVal userState As Object)
            If (Me.GetSupportStatusForLicenceNoOperationCompleted Is Nothing) Then
                Me.GetSupportStatusForLicenceNoOperationCompleted = AddressOf Me.OnGetSupportStatusForLicenceNoOperationCompleted
            End If
            ' The reply type is the same String as in the blocking call.
            Me.InvokeAsync("GetSupportStatusForLicenceNo", New Object() {strLicenceNumber, strProgramName}, Me.GetSupportStatusForLicenceNoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSupportStatusForLicenceNoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSupportStatusForLicenceNoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' If no handler is attached, the status reply is discarded.
                RaiseEvent GetSupportStatusForLicenceNoCompleted(Me, New GetSupportStatusForLicenceNoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/GetDownloadItems", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownloadItems() As System.Data.DataTable
            ' No arguments are sent; a DataTable is expected at index 0 of the reply.
            Dim results() As Object = Me.Invoke("GetDownloadItems", New Object(-1) {})
            Return CType(results(0),System.Data.DataTable)
        End Function
        
        Public Overloads Sub GetDownloadItemsAsync()
            Me.GetDownloadItemsAsync(Nothing)
        End Sub
        
        Public Overloads Sub GetDownloadItemsAsync(ByVal userState As Object)
            If (Me.GetDownloadItemsOperationCompleted Is Nothing) Then
                Me.GetDownloadItemsOperationCompleted = AddressOf Me.OnGetDownloadItemsOperationCompleted
            End If
            ' Reuses the cached delegate for every call after the first.
            Me.InvokeAsync("GetDownloadItems", New Object(-1) {}, Me.GetDownloadItemsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDownloadItemsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadItemsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only if GetDownloadItemsCompleted has at least one handler.
                RaiseEvent GetDownloadItemsCompleted(Me, New GetDownloadItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/SaveWebEnquiry", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveWebEnquiry(ByVal dtEnquiryDate As Date, ByVal strEnquirerName As String, ByVal strEnquirerEmail As String, ByVal strEnquiryMessage As String) As Boolean
            ' The enquiry date goes first as an XML dateTime, followed by name, email and message
            ' as strings.
            Dim results() As Object = Me.Invoke("SaveWebEnquiry", New Object() {dtEnquiryDate, strEnquirerName, strEnquirerEmail, strEnquiryMessage})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveWebEnquiryAsync(ByVal dtEnquiryDate As Date, ByVal strEnquirerName As String, ByVal strEnquirerEmail As String, ByVal strEnquiryMessage As String)
            Me.SaveWebEnquiryAsync(dtEnquiryDate, strEnquirerName, strEnquirerEmail, strEnquiryMessage, Nothing)
        End Sub
        
        Public Overloads Sub SaveWebEnquiryAsync(ByVal dtEnquiryDate As Date, ByVal strEnquirerName As String, ByVal strEnquirerEmail As String, ByVal strEnquiryMessage As String, ByVal userState As Object)
            If (Me.SaveWebEnquiryOperationCompleted Is Nothing) Then
                Me.SaveWebEnquiryOperationCompleted = AddressOf Me.OnSaveWebEnquiryOperationCompleted
            End If
            ' Same four values in the same order as the blocking call.
            Me.InvokeAsync("SaveWebEnquiry", New Object() {dtEnquiryDate, strEnquirerName, strEnquirerEmail, strEnquiryMessage}, Me.SaveWebEnquiryOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveWebEnquiryOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveWebEnquiryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled reach the handler unchanged through the event arguments.
                RaiseEvent SaveWebEnquiryCompleted(Me, New SaveWebEnquiryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://webservicesaz.melviza.com/SaveWebDownloadDetails", RequestNamespace:="http://webservicesaz.melviza.com/", ResponseNamespace:="http://webservicesaz.melviza.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveWebDownloadDetails(ByVal dtDownloadDate As Date, ByVal strDownloaderName As String, ByVal strDownloaderEmail As String, ByVal strDownloaderMessage As String, ByVal intDownloadItemID As Integer) As Boolean
            ' Five values: date, three strings, then the integer item ID last. Their order must
            ' match the parameter list.
            Dim results() As Object = Me.Invoke("SaveWebDownloadDetails", New Object() {dtDownloadDate, strDownloaderName, strDownloaderEmail, strDownloaderMessage, intDownloadItemID})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub SaveWebDownloadDetailsAsync(ByVal dtDownloadDate As Date, ByVal strDownloaderName As String, ByVal strDownloaderEmail As String, ByVal strDownloaderMessage As String, ByVal intDownloadItemID As Integer)
            Me.SaveWebDownloadDetailsAsync(dtDownloadDate, strDownloaderName, strDownloaderEmail, strDownloaderMessage, intDownloadItemID, Nothing)
        End Sub
        
        Public Overloads Sub SaveWebDownloadDetailsAsync(ByVal dtDownloadDate As Date, ByVal strDownloaderName As String, ByVal strDownloaderEmail As String, ByVal strDownloaderMessage As String, ByVal intDownloadItemID As Integer, ByVal userState As Object)
            If (Me.SaveWebDownloadDetailsOperationCompleted Is Nothing) Then
                Me.SaveWebDownloadDetailsOperationCompleted = AddressOf Me.OnSaveWebDownloadDetailsOperationCompleted
            End If
            ' The item ID is boxed into the Object array at position 4.
            Me.InvokeAsync("SaveWebDownloadDetails", New Object() {dtDownloadDate, strDownloaderName, strDownloaderEmail, strDownloaderMessage, intDownloadItemID}, Me.SaveWebDownloadDetailsOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveWebDownloadDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveWebDownloadDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This is the last of the completion handlers, and each one follows the same
                ' pattern.
                RaiseEvent SaveWebDownloadDetailsCompleted(Me, New SaveWebDownloadDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base class, which cancels the pending Async call started with this same
        ''' userState. The matching Completed event is still raised, with Cancelled set, if a
        ''' handler is attached.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing or empty URL counts as not local, and returns before the Uri constructor
            ' is reached.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' System.Uri throws UriFormatException for a relative or malformed string, so a bad
            ' settings value or Url assignment fails here, inside the constructor or the Url
            ' setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Uri.Port supplies the scheme's default port when none is written. So http on
            ' localhost with no port gives 80 and returns False, while LOCALHOST on port 1024
            ' returns True.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
