Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace au.com.valtatia.wstime
    
    ''' <summary>
    ''' Acts as a client proxy for a SOAP web service, turning each remote operation into a blocking
    ''' method, two ...Async overloads and a matching ...Completed event. A blocking call passes the
    ''' operation name and an argument array to the inherited Invoke, which sends the request to Url
    ''' and returns the deserialized reply; the first element is then cast to the declared return
    ''' type. An asynchronous call builds one SendOrPostCallback per operation on first use and
    ''' hands it to InvokeAsync. When the reply arrives, the private On...OperationCompleted handler
    ''' wraps the results, error, cancellation flag and user state in an event-args object and
    ''' raises the event. The Url and UseDefaultCredentials properties share one flag, so default
    ''' credentials that were turned on automatically for a local endpoint are turned off again when
    ''' the endpoint moves elsewhere. Most operations take a password string first, then either send
    ''' a query string or DataSet to the server or receive a DataSet from it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/")>  _
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for ConnectionAsync. It stays Nothing until the first asynchronous
        ''' Connection call builds it, then serves every later call, always pointing at
        ''' OnConnectionOperationCompleted.
        ''' </summary>
        Private ConnectionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Same lazy pattern for GetDataSetAsync. Each remote operation owns exactly one such
        ''' field, so a new operation needs its own field, handler and event wired together in the
        ''' same way.
        ''' </summary>
        Private GetDataSetOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Built by ExecuteNonqueryAsync on first use and reused by every later call on this proxy
        ''' instance.
        ''' </summary>
        Private ExecuteNonqueryOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for ExecuteNonqueryReturnIntegerAsync. It is routed to its own handler, so its
        ''' completions never raise the ExecuteNonquery event, even though both operations send the
        ''' same two strings.
        ''' </summary>
        Private ExecuteNonqueryReturnIntegerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Delegate for GetServerDateTimeAsync, the only asynchronous operation here whose request
        ''' carries no arguments apart from the caller's state.
        ''' </summary>
        Private GetServerDateTimeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The upload delegates start here: this field and the next two serve the operations that
        ''' send a password plus a DataSet and receive an Integer.
        ''' </summary>
        Private UploadToServer_tLeaveOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadToServer_tlnkJobTransactionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadToServer_tTransactionsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The download delegates start here; every remaining callback field serves an operation
        ''' that returns a DataSet.
        ''' </summary>
        Private DownloadFromServer_tAbsentTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_tConfigurationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' For DownloadFromServer_tDigitalOutputAsync, one of the downloads that sends a Boolean
        ''' flag along with the password.
        ''' </summary>
        Private DownloadFromServer_tDigitalOutputOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_tPublicHolidaysOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_tTransactionTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xAddressTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xCompanyTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xCountriesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xDepartmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xPostcodesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xPriviledgeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xSalutationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xStatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xSuburbsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xCompaniesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xContactsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xAddressesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' For DownloadFromServer_tJobsAsync, whose Boolean argument is blnIsComplete rather than
        ''' blnIsActive.
        ''' </summary>
        Private DownloadFromServer_tJobsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_xUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DownloadFromServer_PERSONOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Last of the callback fields. All of them are private and are written only inside their
        ''' matching ...Async methods.
        ''' </summary>
        Private DownloadFromServer_TEMPLATESOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has assigned UseDefaultCredentials through this class, or when the
        ''' constructor found a non-local URL. False only while default credentials were switched on
        ''' automatically for a local URL. The Url setter reads it to decide whether it may switch
        ''' default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first, so the base class's defaults are in place before
            ' the settings URL is applied below.
            MyBase.New
            ' Reads the endpoint from the application's settings and assigns it through the
            ' shadowing Url property, so the setter's credential check runs even here. That check
            ' looks at the URL held before this assignment and changes nothing unless that earlier
            ' URL was itself local.
            Me.Url = Global.TorsaNo.My.MySettings.Default.TorsaNo_au_com_valtatia_wstime_Service1
            ' Example: a URL with host localHost and port 8080 passes the test, so default
            ' credentials are turned on. The same host on the default http port 80 is below 1024,
            ' so it takes the Else branch and credentials are left as the base class has them.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowing setter, which also sets
                ' useDefaultCredentialsSetExplicitly to True. The next line must follow it to put
                ' the flag back to False; otherwise this automatic choice would count as the
                ' caller's, and later Url changes would never undo it.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as an explicit choice, so later Url assignments
                ' leave UseDefaultCredentials alone whatever value the base class holds.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so that changing the endpoint can undo automatic default credentials.
        ''' Because it shadows rather than overrides, code holding this object as a
        ''' SoapHttpClientProtocol or another base type sets the base Url directly and skips that
        ''' check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base, so the value returned here is the one the base
                ' class uses when sending requests.
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current endpoint is local, default credentials
                ' were only switched on automatically, and the new endpoint is not local. Example:
                ' starting from localHost on 8080 with the flag False, assigning a URL whose host
                ' is another machine turns default credentials off, while assigning localHost on
                ' 9000 leaves them on. After any explicit UseDefaultCredentials assignment the
                ' flag is True and this branch is never taken.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag stays False; assigning
                    ' Me.UseDefaultCredentials here would mark the setting as explicit. Moving
                    ' back to a local URL later does not turn credentials on again, because only
                    ' the constructor does that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the check, because the check needs the previous endpoint to
                ' still be in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base property so that every assignment made through this class records that
        ''' the caller chose the credential mode. As with Url, an assignment through a base-typed
        ''' reference bypasses this and leaves the flag unchanged.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is what requests actually use; this class keeps no separate copy
                ' of it.
                MyBase.UseDefaultCredentials = value
                ' No shown code resets the flag to False after construction, so from here on the
                ' Url setter will not alter this choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event ConnectionCompleted As ConnectionCompletedEventHandler
        
        '''<remarks/>
        Public Event GetDataSetCompleted As GetDataSetCompletedEventHandler
        
        '''<remarks/>
        Public Event ExecuteNonqueryCompleted As ExecuteNonqueryCompletedEventHandler
        
        '''<remarks/>
        Public Event ExecuteNonqueryReturnIntegerCompleted As ExecuteNonqueryReturnIntegerCompletedEventHandler
        
        '''<remarks/>
        Public Event GetServerDateTimeCompleted As GetServerDateTimeCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadToServer_tLeaveCompleted As UploadToServer_tLeaveCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadToServer_tlnkJobTransactionsCompleted As UploadToServer_tlnkJobTransactionsCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadToServer_tTransactionsCompleted As UploadToServer_tTransactionsCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_tAbsentTypeCompleted As DownloadFromServer_tAbsentTypeCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_tConfigurationCompleted As DownloadFromServer_tConfigurationCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_tDigitalOutputCompleted As DownloadFromServer_tDigitalOutputCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_tPublicHolidaysCompleted As DownloadFromServer_tPublicHolidaysCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_tTransactionTypesCompleted As DownloadFromServer_tTransactionTypesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xAddressTypesCompleted As DownloadFromServer_xAddressTypesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xCompanyTypesCompleted As DownloadFromServer_xCompanyTypesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xCountriesCompleted As DownloadFromServer_xCountriesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xDepartmentCompleted As DownloadFromServer_xDepartmentCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xPostcodesCompleted As DownloadFromServer_xPostcodesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xPriviledgeCompleted As DownloadFromServer_xPriviledgeCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xSalutationCompleted As DownloadFromServer_xSalutationCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xStatesCompleted As DownloadFromServer_xStatesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xStatusCompleted As DownloadFromServer_xStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xSuburbsCompleted As DownloadFromServer_xSuburbsCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xCompaniesCompleted As DownloadFromServer_xCompaniesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xContactsCompleted As DownloadFromServer_xContactsCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xAddressesCompleted As DownloadFromServer_xAddressesCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_tJobsCompleted As DownloadFromServer_tJobsCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_xUsersCompleted As DownloadFromServer_xUsersCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_PERSONCompleted As DownloadFromServer_PERSONCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFromServer_TEMPLATESCompleted As DownloadFromServer_TEMPLATESCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Connection", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Connection(ByVal dtSetTime As Date) As Integer
            ' Sends dtSetTime as the only SOAP argument. Invoke blocks until the reply arrives and
            ' throws, for example a SoapException for a server fault or a WebException for a
            ' transport failure, instead of returning, so results is read only on success.
            Dim results() As Object = Me.Invoke("Connection", New Object() {dtSetTime})
            ' The wrapped reply's return value is element zero. With Option Strict Off, CType
            ' converts it to Integer at run time, and a missing value becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ConnectionAsync(ByVal dtSetTime As Date)
            ' The short overload supplies Nothing as userState, so ConnectionCompleted handlers
            ' see Nothing as UserState for calls started this way.
            Me.ConnectionAsync(dtSetTime, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ConnectionAsync(ByVal dtSetTime As Date, ByVal userState As Object)
            ' Builds the delegate on first use and caches it, so repeated calls reuse one instance
            ' bound to this proxy.
            If (Me.ConnectionOperationCompleted Is Nothing) Then
                Me.ConnectionOperationCompleted = AddressOf Me.OnConnectionOperationCompleted
            End If
            ' Returns at once while the request runs in the background. InvokeAsync follows the
            ' event-based asynchronous pattern: the cached callback runs through the
            ' synchronization context captured at this call, so a call started on a Windows Forms
            ' UI thread completes back on that thread.
            Me.InvokeAsync("Connection", New Object() {dtSetTime}, Me.ConnectionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's InvokeCompletedEventArgs boxed as Object; it runs for success,
        ''' failure and cancellation alike.
        ''' </summary>
        Private Sub OnConnectionOperationCompleted(ByVal arg As Object)
            ' ConnectionCompletedEvent is the backing delegate Visual Basic creates for the
            ' ConnectionCompleted event. It is Nothing when no handler is attached, and testing it
            ' avoids building event args that nobody would receive.
            If (Not (Me.ConnectionCompletedEvent) Is Nothing) Then
                ' The cast holds because this handler is only ever passed as the callback to
                ' InvokeAsync; any other argument type would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply array, any exception, the cancellation flag and the caller's state
                ' pass unchanged into the event args. An asynchronous failure therefore reaches
                ' handlers only through that object, never as a thrown exception.
                RaiseEvent ConnectionCompleted(Me, New ConnectionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataSet", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataSet(ByVal strPassword As String, ByVal strQry As String) As System.Data.DataSet
            ' Sends the password and a query string as two SOAP parameters. The reply is
            ' deserialized into a new DataSet on every call, so results from earlier calls are
            ' never shared or updated.
            Dim results() As Object = Me.Invoke("GetDataSet", New Object() {strPassword, strQry})
            ' CType of a Nothing element yields Nothing, so a reply with no DataSet gives the
            ' caller Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDataSetAsync(ByVal strPassword As String, ByVal strQry As String)
            ' Forwards with a Nothing state. To tell apart several GetDataSetAsync calls in flight
            ' at once, use the three-argument overload with a distinct userState for each.
            Me.GetDataSetAsync(strPassword, strQry, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDataSetAsync(ByVal strPassword As String, ByVal strQry As String, ByVal userState As Object)
            ' The cached delegate is created once per proxy instance, not once per call.
            If (Me.GetDataSetOperationCompleted Is Nothing) Then
                Me.GetDataSetOperationCompleted = AddressOf Me.OnGetDataSetOperationCompleted
            End If
            ' The array order must match the SOAP parameters strPassword and strQry; swapping the
            ' two values would send each under the other's name.
            Me.InvokeAsync("GetDataSet", New Object() {strPassword, strQry}, Me.GetDataSetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once for each finished GetDataSetAsync call, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnGetDataSetOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the finished call's reply is simply dropped.
            If (Not (Me.GetDataSetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed GetDataSetCompletedEventArgs gets the raw Results array; pulling the
                ' DataSet out of it is that class's job.
                RaiseEvent GetDataSetCompleted(Me, New GetDataSetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteNonquery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteNonquery(ByVal strPassword As String, ByVal strQry As String) As Boolean
            ' Takes the same two strings as GetDataSet, but the reply is a single Boolean instead
            ' of rows.
            Dim results() As Object = Me.Invoke("ExecuteNonquery", New Object() {strPassword, strQry})
            ' Unboxes to Boolean; a missing return value converts to False, which a caller cannot
            ' tell apart from a genuine False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ExecuteNonqueryAsync(ByVal strPassword As String, ByVal strQry As String)
            ' Nothing is passed as userState, so handlers of ExecuteNonqueryCompleted cannot tell
            ' which of several such calls finished.
            Me.ExecuteNonqueryAsync(strPassword, strQry, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ExecuteNonqueryAsync(ByVal strPassword As String, ByVal strQry As String, ByVal userState As Object)
            ' The delegate is created lazily; if it were rebuilt on every call, each call would
            ' create a new delegate object.
            If (Me.ExecuteNonqueryOperationCompleted Is Nothing) Then
                Me.ExecuteNonqueryOperationCompleted = AddressOf Me.OnExecuteNonqueryOperationCompleted
            End If
            ' Password first, query second, matching the order the blocking ExecuteNonquery uses.
            Me.InvokeAsync("ExecuteNonquery", New Object() {strPassword, strQry}, Me.ExecuteNonqueryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Bridges the untyped completion callback to the typed ExecuteNonqueryCompleted event.
        ''' </summary>
        Private Sub OnExecuteNonqueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteNonqueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors raised while sending or parsing arrive in invokeArgs.Error and are passed
                ' on to the event args, not thrown.
                RaiseEvent ExecuteNonqueryCompleted(Me, New ExecuteNonqueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteNonqueryReturnInteger", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteNonqueryReturnInteger(ByVal strPassword As String, ByVal strQry As String) As Boolean
            ' Despite its name, this method yields a Boolean: the reply element is unboxed to
            ' Boolean, exactly as in ExecuteNonquery.
            Dim results() As Object = Me.Invoke("ExecuteNonqueryReturnInteger", New Object() {strPassword, strQry})
            ' As elsewhere, a missing value converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ExecuteNonqueryReturnIntegerAsync(ByVal strPassword As String, ByVal strQry As String)
            ' Two-argument form; the completion will carry a Nothing state.
            Me.ExecuteNonqueryReturnIntegerAsync(strPassword, strQry, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ExecuteNonqueryReturnIntegerAsync(ByVal strPassword As String, ByVal strQry As String, ByVal userState As Object)
            ' Its own cached delegate keeps these completions separate from ExecuteNonquery's,
            ' even though both send the same two strings.
            If (Me.ExecuteNonqueryReturnIntegerOperationCompleted Is Nothing) Then
                Me.ExecuteNonqueryReturnIntegerOperationCompleted = AddressOf Me.OnExecuteNonqueryReturnIntegerOperationCompleted
            End If
            ' The operation name string must match the SoapDocumentMethod action name above it, or
            ' the request would target another operation.
            Me.InvokeAsync("ExecuteNonqueryReturnInteger", New Object() {strPassword, strQry}, Me.ExecuteNonqueryReturnIntegerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised with the same four pieces of completion data as every other handler here.
        ''' </summary>
        Private Sub OnExecuteNonqueryReturnIntegerOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteNonqueryReturnIntegerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler's only work is to repackage the args and raise the event; it has no
                ' logic of its own.
                RaiseEvent ExecuteNonqueryReturnIntegerCompleted(Me, New ExecuteNonqueryReturnIntegerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetServerDateTime", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerDateTime() As Date
            ' New Object(-1) {} creates an array with upper bound -1, that is, no elements,
            ' because the operation takes no parameters.
            Dim results() As Object = Me.Invoke("GetServerDateTime", New Object(-1) {})
            ' Unboxes the reply to Date (DateTime); no time-zone or local-time conversion happens
            ' in this method, so the value is whatever the serializer read from the reply.
            Return CType(results(0),Date)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetServerDateTimeAsync()
            ' Only the state argument is left to default; there are no request values to forward.
            Me.GetServerDateTimeAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetServerDateTimeAsync(ByVal userState As Object)
            ' Same lazy creation of the callback as for the other operations.
            If (Me.GetServerDateTimeOperationCompleted Is Nothing) Then
                Me.GetServerDateTimeOperationCompleted = AddressOf Me.OnGetServerDateTimeOperationCompleted
            End If
            ' The empty argument array is used again, matching the blocking GetServerDateTime.
            Me.InvokeAsync("GetServerDateTime", New Object(-1) {}, Me.GetServerDateTimeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completes GetServerDateTimeAsync; the server time reaches handlers inside
        ''' GetServerDateTimeCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetServerDateTimeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetServerDateTimeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' If the call failed, Error is set and handlers must not rely on the returned
                ' time.
                RaiseEvent GetServerDateTimeCompleted(Me, New GetServerDateTimeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadToServer_tLeave", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadToServer_tLeave(ByVal strPassword As String, ByVal dsLeave As System.Data.DataSet) As Integer
            ' Serializes the whole dsLeave DataSet, schema and data, into the request, so the
            ' request size grows with its row count. The server's Integer answer is returned as
            ' is.
            Dim results() As Object = Me.Invoke("UploadToServer_tLeave", New Object() {strPassword, dsLeave})
            ' A missing Integer element converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadToServer_tLeaveAsync(ByVal strPassword As String, ByVal dsLeave As System.Data.DataSet)
            ' Forwards dsLeave unchanged; the DataSet is serialized only when the request is
            ' actually sent.
            Me.UploadToServer_tLeaveAsync(strPassword, dsLeave, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadToServer_tLeaveAsync(ByVal strPassword As String, ByVal dsLeave As System.Data.DataSet, ByVal userState As Object)
            ' Creates the upload callback once per proxy instance.
            If (Me.UploadToServer_tLeaveOperationCompleted Is Nothing) Then
                Me.UploadToServer_tLeaveOperationCompleted = AddressOf Me.OnUploadToServer_tLeaveOperationCompleted
            End If
            ' Changing dsLeave before the request is serialized in the background may change what
            ' is sent, so callers should leave it untouched until the Completed event.
            Me.InvokeAsync("UploadToServer_tLeave", New Object() {strPassword, dsLeave}, Me.UploadToServer_tLeaveOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises UploadToServer_tLeaveCompleted for success, error and cancellation alike.
        ''' </summary>
        Private Sub OnUploadToServer_tLeaveOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadToServer_tLeaveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the Integer answer through UploadToServer_tLeaveCompletedEventArgs
                ' after checking Error and Cancelled.
                RaiseEvent UploadToServer_tLeaveCompleted(Me, New UploadToServer_tLeaveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadToServer_tlnkJobTransactions", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadToServer_tlnkJobTransactions(ByVal strPassword As String, ByVal dstlnkJobTransactions As System.Data.DataSet) As Integer
            ' Same shape as the other uploads: the password, then the DataSet
            ' dstlnkJobTransactions, with an Integer reply.
            Dim results() As Object = Me.Invoke("UploadToServer_tlnkJobTransactions", New Object() {strPassword, dstlnkJobTransactions})
            ' Unboxes to Integer; a missing value gives 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadToServer_tlnkJobTransactionsAsync(ByVal strPassword As String, ByVal dstlnkJobTransactions As System.Data.DataSet)
            ' The caller's state defaults to Nothing.
            Me.UploadToServer_tlnkJobTransactionsAsync(strPassword, dstlnkJobTransactions, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadToServer_tlnkJobTransactionsAsync(ByVal strPassword As String, ByVal dstlnkJobTransactions As System.Data.DataSet, ByVal userState As Object)
            ' Lazy creation again; the field is never cleared once set.
            If (Me.UploadToServer_tlnkJobTransactionsOperationCompleted Is Nothing) Then
                Me.UploadToServer_tlnkJobTransactionsOperationCompleted = AddressOf Me.OnUploadToServer_tlnkJobTransactionsOperationCompleted
            End If
            ' The argument order follows the SOAP signature: password first, then the DataSet.
            Me.InvokeAsync("UploadToServer_tlnkJobTransactions", New Object() {strPassword, dstlnkJobTransactions}, Me.UploadToServer_tlnkJobTransactionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the generic completion into the UploadToServer_tlnkJobTransactionsCompleted event.
        ''' </summary>
        Private Sub OnUploadToServer_tlnkJobTransactionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadToServer_tlnkJobTransactionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The same four values pass through unchanged into the typed args.
                RaiseEvent UploadToServer_tlnkJobTransactionsCompleted(Me, New UploadToServer_tlnkJobTransactionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadToServer_tTransactions", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadToServer_tTransactions(ByVal strPassword As String, ByVal dstTransactions As System.Data.DataSet) As Integer
            ' Third upload: dstTransactions is serialized in full into the request, and the
            ' Integer reply is returned.
            Dim results() As Object = Me.Invoke("UploadToServer_tTransactions", New Object() {strPassword, dstTransactions})
            ' A missing value converts to 0 here as well.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadToServer_tTransactionsAsync(ByVal strPassword As String, ByVal dstTransactions As System.Data.DataSet)
            ' The short form gives up the ability to tell concurrent uploads apart by state.
            Me.UploadToServer_tTransactionsAsync(strPassword, dstTransactions, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadToServer_tTransactionsAsync(ByVal strPassword As String, ByVal dstTransactions As System.Data.DataSet, ByVal userState As Object)
            ' Each of the three uploads caches its own callback field.
            If (Me.UploadToServer_tTransactionsOperationCompleted Is Nothing) Then
                Me.UploadToServer_tTransactionsOperationCompleted = AddressOf Me.OnUploadToServer_tTransactionsOperationCompleted
            End If
            ' Request data is captured from dstTransactions when the background call serializes
            ' it.
            Me.InvokeAsync("UploadToServer_tTransactions", New Object() {strPassword, dstTransactions}, Me.UploadToServer_tTransactionsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The completion for UploadToServer_tTransactionsAsync.
        ''' </summary>
        Private Sub OnUploadToServer_tTransactionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadToServer_tTransactionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event even when Error is set; handlers must check it.
                RaiseEvent UploadToServer_tTransactionsCompleted(Me, New UploadToServer_tTransactionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_tAbsentType", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_tAbsentType(ByVal strPassword As String) As System.Data.DataSet
            ' Only the password is sent. The reply is a DataSet that is newly built on every call.
            Dim results() As Object = Me.Invoke("DownloadFromServer_tAbsentType", New Object() {strPassword})
            ' A reply without a DataSet leaves the caller with Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tAbsentTypeAsync(ByVal strPassword As String)
            ' Forwards with a Nothing state.
            Me.DownloadFromServer_tAbsentTypeAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tAbsentTypeAsync(ByVal strPassword As String, ByVal userState As Object)
            ' The callback is created on the first asynchronous tAbsentType download.
            If (Me.DownloadFromServer_tAbsentTypeOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_tAbsentTypeOperationCompleted = AddressOf Me.OnDownloadFromServer_tAbsentTypeOperationCompleted
            End If
            ' A one-element argument array, since this download takes only the password.
            Me.InvokeAsync("DownloadFromServer_tAbsentType", New Object() {strPassword}, Me.DownloadFromServer_tAbsentTypeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The completion for DownloadFromServer_tAbsentTypeAsync.
        ''' </summary>
        Private Sub OnDownloadFromServer_tAbsentTypeOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_tAbsentTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet, if any, sits inside invokeArgs.Results and is passed on without
                ' being inspected.
                RaiseEvent DownloadFromServer_tAbsentTypeCompleted(Me, New DownloadFromServer_tAbsentTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_tConfiguration", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_tConfiguration(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download; the whole DataSet reply is returned to the caller.
            Dim results() As Object = Me.Invoke("DownloadFromServer_tConfiguration", New Object() {strPassword})
            ' Nothing is returned when the reply carries no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tConfigurationAsync(ByVal strPassword As String)
            ' Two-overload pattern: this one simply fills in a Nothing state.
            Me.DownloadFromServer_tConfigurationAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tConfigurationAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Cached on first use.
            If (Me.DownloadFromServer_tConfigurationOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_tConfigurationOperationCompleted = AddressOf Me.OnDownloadFromServer_tConfigurationOperationCompleted
            End If
            ' Sends only the password, like the blocking form.
            Me.InvokeAsync("DownloadFromServer_tConfiguration", New Object() {strPassword}, Me.DownloadFromServer_tConfigurationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Delivers tConfiguration results through the event rather than as a return value.
        ''' </summary>
        Private Sub OnDownloadFromServer_tConfigurationOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_tConfigurationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancellation shows up as Cancelled = True in the args, not as an exception.
                RaiseEvent DownloadFromServer_tConfigurationCompleted(Me, New DownloadFromServer_tConfigurationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_tDigitalOutput", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_tDigitalOutput(ByVal strPassword As String, ByVal blnIsActive As Boolean) As System.Data.DataSet
            ' blnIsActive travels as the second SOAP parameter, serialized as an XML boolean after
            ' the password.
            Dim results() As Object = Me.Invoke("DownloadFromServer_tDigitalOutput", New Object() {strPassword, blnIsActive})
            ' The caller receives the deserialized DataSet, or Nothing if none came back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tDigitalOutputAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean)
            ' Both values are forwarded, with Nothing as state.
            Me.DownloadFromServer_tDigitalOutputAsync(strPassword, blnIsActive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tDigitalOutputAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean, ByVal userState As Object)
            ' The delegate is created once and reused for every tDigitalOutput download.
            If (Me.DownloadFromServer_tDigitalOutputOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_tDigitalOutputOperationCompleted = AddressOf Me.OnDownloadFromServer_tDigitalOutputOperationCompleted
            End If
            ' The order of password and flag must match the SOAP parameter order.
            Me.InvokeAsync("DownloadFromServer_tDigitalOutput", New Object() {strPassword, blnIsActive}, Me.DownloadFromServer_tDigitalOutputOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the tDigitalOutput download.
        ''' </summary>
        Private Sub OnDownloadFromServer_tDigitalOutputOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_tDigitalOutputCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args carry the same four pieces of completion data as every other handler
                ' here.
                RaiseEvent DownloadFromServer_tDigitalOutputCompleted(Me, New DownloadFromServer_tDigitalOutputCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_tPublicHolidays", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_tPublicHolidays(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download returning a DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_tPublicHolidays", New Object() {strPassword})
            ' An absent DataSet becomes Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tPublicHolidaysAsync(ByVal strPassword As String)
            ' Shorthand overload with no user state.
            Me.DownloadFromServer_tPublicHolidaysAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tPublicHolidaysAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Lazily builds the tPublicHolidays callback.
            If (Me.DownloadFromServer_tPublicHolidaysOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_tPublicHolidaysOperationCompleted = AddressOf Me.OnDownloadFromServer_tPublicHolidaysOperationCompleted
            End If
            ' Single-argument request array.
            Me.InvokeAsync("DownloadFromServer_tPublicHolidays", New Object() {strPassword}, Me.DownloadFromServer_tPublicHolidaysOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for DownloadFromServer_tPublicHolidaysAsync.
        ''' </summary>
        Private Sub OnDownloadFromServer_tPublicHolidaysOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_tPublicHolidaysCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors are reported in the args rather than thrown.
                RaiseEvent DownloadFromServer_tPublicHolidaysCompleted(Me, New DownloadFromServer_tPublicHolidaysCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_tTransactionTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_tTransactionTypes(ByVal strPassword As String, ByVal blnIsActive As Boolean) As System.Data.DataSet
            ' The password and the blnIsActive flag are sent; the reply is a DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_tTransactionTypes", New Object() {strPassword, blnIsActive})
            ' Returns Nothing when the reply holds no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tTransactionTypesAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean)
            ' Forwards both arguments, with Nothing as state.
            Me.DownloadFromServer_tTransactionTypesAsync(strPassword, blnIsActive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tTransactionTypesAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean, ByVal userState As Object)
            ' The callback is cached after the first use.
            If (Me.DownloadFromServer_tTransactionTypesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_tTransactionTypesOperationCompleted = AddressOf Me.OnDownloadFromServer_tTransactionTypesOperationCompleted
            End If
            ' The two arguments go in the declared order.
            Me.InvokeAsync("DownloadFromServer_tTransactionTypes", New Object() {strPassword, blnIsActive}, Me.DownloadFromServer_tTransactionTypesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the tTransactionTypes download.
        ''' </summary>
        Private Sub OnDownloadFromServer_tTransactionTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_tTransactionTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers check Error and Cancelled before using the DataSet.
                RaiseEvent DownloadFromServer_tTransactionTypesCompleted(Me, New DownloadFromServer_tTransactionTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xAddressTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xAddressTypes(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download of a DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xAddressTypes", New Object() {strPassword})
            ' Nothing when no DataSet is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xAddressTypesAsync(ByVal strPassword As String)
            ' No state object is supplied.
            Me.DownloadFromServer_xAddressTypesAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xAddressTypesAsync(ByVal strPassword As String, ByVal userState As Object)
            ' The callback is created once per proxy instance.
            If (Me.DownloadFromServer_xAddressTypesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xAddressTypesOperationCompleted = AddressOf Me.OnDownloadFromServer_xAddressTypesOperationCompleted
            End If
            ' Only the password is in the argument array.
            Me.InvokeAsync("DownloadFromServer_xAddressTypes", New Object() {strPassword}, Me.DownloadFromServer_xAddressTypesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xAddressTypes download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xAddressTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xAddressTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results are wrapped and the event is raised.
                RaiseEvent DownloadFromServer_xAddressTypesCompleted(Me, New DownloadFromServer_xAddressTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xCompanyTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xCompanyTypes(ByVal strPassword As String) As System.Data.DataSet
            ' Same single-parameter download shape as xAddressTypes.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xCompanyTypes", New Object() {strPassword})
            ' Unboxes to DataSet; Nothing stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xCompanyTypesAsync(ByVal strPassword As String)
            ' The two-argument overload is not needed here, since only the password is required.
            Me.DownloadFromServer_xCompanyTypesAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xCompanyTypesAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Lazy creation of the xCompanyTypes callback.
            If (Me.DownloadFromServer_xCompanyTypesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xCompanyTypesOperationCompleted = AddressOf Me.OnDownloadFromServer_xCompanyTypesOperationCompleted
            End If
            ' Runs in the background; the result arrives through
            ' DownloadFromServer_xCompanyTypesCompleted.
            Me.InvokeAsync("DownloadFromServer_xCompanyTypes", New Object() {strPassword}, Me.DownloadFromServer_xCompanyTypesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xCompanyTypes download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xCompanyTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xCompanyTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Completion data is passed through unchanged.
                RaiseEvent DownloadFromServer_xCompanyTypesCompleted(Me, New DownloadFromServer_xCompanyTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xCountries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xCountries(ByVal strPassword As String) As System.Data.DataSet
            ' Sends the password and returns the xCountries DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xCountries", New Object() {strPassword})
            ' Nothing when the reply has no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xCountriesAsync(ByVal strPassword As String)
            ' Forwards with a Nothing state.
            Me.DownloadFromServer_xCountriesAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xCountriesAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Cached after the first call.
            If (Me.DownloadFromServer_xCountriesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xCountriesOperationCompleted = AddressOf Me.OnDownloadFromServer_xCountriesOperationCompleted
            End If
            ' A single password argument.
            Me.InvokeAsync("DownloadFromServer_xCountries", New Object() {strPassword}, Me.DownloadFromServer_xCountriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xCountries download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xCountriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xCountriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event fires on the context captured when the call started.
                RaiseEvent DownloadFromServer_xCountriesCompleted(Me, New DownloadFromServer_xCountriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xDepartment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xDepartment(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download; the reply is a freshly deserialized DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xDepartment", New Object() {strPassword})
            ' Nothing is returned for an empty reply element.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xDepartmentAsync(ByVal strPassword As String)
            ' Default-state overload.
            Me.DownloadFromServer_xDepartmentAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xDepartmentAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Builds the xDepartment callback on first use.
            If (Me.DownloadFromServer_xDepartmentOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xDepartmentOperationCompleted = AddressOf Me.OnDownloadFromServer_xDepartmentOperationCompleted
            End If
            ' One-element argument array.
            Me.InvokeAsync("DownloadFromServer_xDepartment", New Object() {strPassword}, Me.DownloadFromServer_xDepartmentOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xDepartment download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xDepartmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xDepartmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event carries the error, if any, alongside the results.
                RaiseEvent DownloadFromServer_xDepartmentCompleted(Me, New DownloadFromServer_xDepartmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xPostcodes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xPostcodes(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download of the xPostcodes DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xPostcodes", New Object() {strPassword})
            ' A missing DataSet comes back as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xPostcodesAsync(ByVal strPassword As String)
            ' Forwards with no state.
            Me.DownloadFromServer_xPostcodesAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xPostcodesAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Caches the delegate after the first use.
            If (Me.DownloadFromServer_xPostcodesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xPostcodesOperationCompleted = AddressOf Me.OnDownloadFromServer_xPostcodesOperationCompleted
            End If
            ' The argument array holds only the password.
            Me.InvokeAsync("DownloadFromServer_xPostcodes", New Object() {strPassword}, Me.DownloadFromServer_xPostcodesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xPostcodes download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xPostcodesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xPostcodesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No handler attached means the reply is discarded.
                RaiseEvent DownloadFromServer_xPostcodesCompleted(Me, New DownloadFromServer_xPostcodesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xPriviledge", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xPriviledge(ByVal strPassword As String) As System.Data.DataSet
            ' Uses the xPriviledge operation name exactly as spelled in the SOAP action; the
            ' string must match it letter for letter.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xPriviledge", New Object() {strPassword})
            ' Unboxes the DataSet reply.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xPriviledgeAsync(ByVal strPassword As String)
            ' Short overload with a Nothing state.
            Me.DownloadFromServer_xPriviledgeAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xPriviledgeAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Lazy callback creation.
            If (Me.DownloadFromServer_xPriviledgeOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xPriviledgeOperationCompleted = AddressOf Me.OnDownloadFromServer_xPriviledgeOperationCompleted
            End If
            ' The operation name here must match the one in the blocking method's attribute.
            Me.InvokeAsync("DownloadFromServer_xPriviledge", New Object() {strPassword}, Me.DownloadFromServer_xPriviledgeOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xPriviledge download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xPriviledgeOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xPriviledgeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event with the four completion values.
                RaiseEvent DownloadFromServer_xPriviledgeCompleted(Me, New DownloadFromServer_xPriviledgeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xSalutation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xSalutation(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download of the xSalutation DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xSalutation", New Object() {strPassword})
            ' Nothing when no DataSet is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xSalutationAsync(ByVal strPassword As String)
            ' No state object.
            Me.DownloadFromServer_xSalutationAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xSalutationAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Cached on first use.
            If (Me.DownloadFromServer_xSalutationOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xSalutationOperationCompleted = AddressOf Me.OnDownloadFromServer_xSalutationOperationCompleted
            End If
            ' A single password argument.
            Me.InvokeAsync("DownloadFromServer_xSalutation", New Object() {strPassword}, Me.DownloadFromServer_xSalutationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xSalutation download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xSalutationOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xSalutationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion data through without inspecting it.
                RaiseEvent DownloadFromServer_xSalutationCompleted(Me, New DownloadFromServer_xSalutationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xStates", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xStates(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download returning the xStates DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xStates", New Object() {strPassword})
            ' Unboxes to DataSet; Nothing stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xStatesAsync(ByVal strPassword As String)
            ' Forwards with a Nothing state.
            Me.DownloadFromServer_xStatesAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xStatesAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Builds the callback once.
            If (Me.DownloadFromServer_xStatesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xStatesOperationCompleted = AddressOf Me.OnDownloadFromServer_xStatesOperationCompleted
            End If
            ' One-element argument array.
            Me.InvokeAsync("DownloadFromServer_xStates", New Object() {strPassword}, Me.DownloadFromServer_xStatesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xStates download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xStatesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xStatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation reach handlers through the args.
                RaiseEvent DownloadFromServer_xStatesCompleted(Me, New DownloadFromServer_xStatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xStatus(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download of the xStatus DataSet.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xStatus", New Object() {strPassword})
            ' Returns Nothing when none is sent back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xStatusAsync(ByVal strPassword As String)
            ' Default-state overload.
            Me.DownloadFromServer_xStatusAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xStatusAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Lazy creation of the xStatus callback.
            If (Me.DownloadFromServer_xStatusOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xStatusOperationCompleted = AddressOf Me.OnDownloadFromServer_xStatusOperationCompleted
            End If
            ' Single password argument.
            Me.InvokeAsync("DownloadFromServer_xStatus", New Object() {strPassword}, Me.DownloadFromServer_xStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xStatus download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler only repackages the args and raises the event.
                RaiseEvent DownloadFromServer_xStatusCompleted(Me, New DownloadFromServer_xStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xSuburbs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xSuburbs(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download of the xSuburbs DataSet; a large table makes both the reply
            ' and this blocking call larger and slower.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xSuburbs", New Object() {strPassword})
            ' Nothing when no DataSet is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xSuburbsAsync(ByVal strPassword As String)
            ' Forwards with no state.
            Me.DownloadFromServer_xSuburbsAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xSuburbsAsync(ByVal strPassword As String, ByVal userState As Object)
            ' The delegate is cached after the first use.
            If (Me.DownloadFromServer_xSuburbsOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xSuburbsOperationCompleted = AddressOf Me.OnDownloadFromServer_xSuburbsOperationCompleted
            End If
            ' Running this in the background keeps a long download from blocking the calling
            ' thread.
            Me.InvokeAsync("DownloadFromServer_xSuburbs", New Object() {strPassword}, Me.DownloadFromServer_xSuburbsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xSuburbs download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xSuburbsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xSuburbsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event.
                RaiseEvent DownloadFromServer_xSuburbsCompleted(Me, New DownloadFromServer_xSuburbsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xCompanies", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xCompanies(ByVal strPassword As String, ByVal blnIsActive As Boolean) As System.Data.DataSet
            ' Sends the password and blnIsActive; the xCompanies DataSet comes back.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xCompanies", New Object() {strPassword, blnIsActive})
            ' Nothing when the reply holds no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xCompaniesAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean)
            ' Both values are forwarded, with Nothing as state.
            Me.DownloadFromServer_xCompaniesAsync(strPassword, blnIsActive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xCompaniesAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean, ByVal userState As Object)
            ' Lazy creation of the xCompanies callback.
            If (Me.DownloadFromServer_xCompaniesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xCompaniesOperationCompleted = AddressOf Me.OnDownloadFromServer_xCompaniesOperationCompleted
            End If
            ' Password first, flag second, as in the blocking form.
            Me.InvokeAsync("DownloadFromServer_xCompanies", New Object() {strPassword, blnIsActive}, Me.DownloadFromServer_xCompaniesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xCompanies download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xCompaniesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xCompaniesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The four completion values are passed on.
                RaiseEvent DownloadFromServer_xCompaniesCompleted(Me, New DownloadFromServer_xCompaniesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xContacts", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xContacts(ByVal strPassword As String, ByVal blnIsActive As Boolean) As System.Data.DataSet
            ' The password and blnIsActive are sent; the xContacts DataSet is returned.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xContacts", New Object() {strPassword, blnIsActive})
            ' Unboxes the DataSet, or gives Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xContactsAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean)
            ' Forwards both arguments without state.
            Me.DownloadFromServer_xContactsAsync(strPassword, blnIsActive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xContactsAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean, ByVal userState As Object)
            ' Cached after the first call.
            If (Me.DownloadFromServer_xContactsOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xContactsOperationCompleted = AddressOf Me.OnDownloadFromServer_xContactsOperationCompleted
            End If
            ' The two-element array keeps the SOAP parameter order.
            Me.InvokeAsync("DownloadFromServer_xContacts", New Object() {strPassword, blnIsActive}, Me.DownloadFromServer_xContactsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xContacts download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xContactsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xContactsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event whether or not the call succeeded.
                RaiseEvent DownloadFromServer_xContactsCompleted(Me, New DownloadFromServer_xContactsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xAddresses", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xAddresses(ByVal strPassword As String) As System.Data.DataSet
            ' Password-only download, unlike xCompanies and xContacts, which also send a flag.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xAddresses", New Object() {strPassword})
            ' Nothing when no DataSet is returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xAddressesAsync(ByVal strPassword As String)
            ' Forwards with a Nothing state.
            Me.DownloadFromServer_xAddressesAsync(strPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xAddressesAsync(ByVal strPassword As String, ByVal userState As Object)
            ' Lazy creation of the xAddresses callback.
            If (Me.DownloadFromServer_xAddressesOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xAddressesOperationCompleted = AddressOf Me.OnDownloadFromServer_xAddressesOperationCompleted
            End If
            ' The argument array holds only the password.
            Me.InvokeAsync("DownloadFromServer_xAddresses", New Object() {strPassword}, Me.DownloadFromServer_xAddressesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xAddresses download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xAddressesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xAddressesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion data through unchanged.
                RaiseEvent DownloadFromServer_xAddressesCompleted(Me, New DownloadFromServer_xAddressesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_tJobs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_tJobs(ByVal strPassword As String, ByVal blnIsComplete As Boolean) As System.Data.DataSet
            ' blnIsComplete is sent as the second argument in the place where other downloads send
            ' blnIsActive; the tJobs DataSet is returned.
            Dim results() As Object = Me.Invoke("DownloadFromServer_tJobs", New Object() {strPassword, blnIsComplete})
            ' Nothing when the reply carries no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tJobsAsync(ByVal strPassword As String, ByVal blnIsComplete As Boolean)
            ' Forwards both values, with Nothing as state.
            Me.DownloadFromServer_tJobsAsync(strPassword, blnIsComplete, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_tJobsAsync(ByVal strPassword As String, ByVal blnIsComplete As Boolean, ByVal userState As Object)
            ' Builds the tJobs callback once.
            If (Me.DownloadFromServer_tJobsOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_tJobsOperationCompleted = AddressOf Me.OnDownloadFromServer_tJobsOperationCompleted
            End If
            ' Keeps the password-then-flag order.
            Me.InvokeAsync("DownloadFromServer_tJobs", New Object() {strPassword, blnIsComplete}, Me.DownloadFromServer_tJobsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the tJobs download.
        ''' </summary>
        Private Sub OnDownloadFromServer_tJobsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_tJobsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results, error, cancellation flag and state go into the typed args.
                RaiseEvent DownloadFromServer_tJobsCompleted(Me, New DownloadFromServer_tJobsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_xUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_xUsers(ByVal strPassword As String, ByVal blnIsActive As Boolean) As System.Data.DataSet
            ' Sends the password and blnIsActive; the xUsers DataSet is returned.
            Dim results() As Object = Me.Invoke("DownloadFromServer_xUsers", New Object() {strPassword, blnIsActive})
            ' Unboxes to DataSet; Nothing stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xUsersAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean)
            ' No-state overload.
            Me.DownloadFromServer_xUsersAsync(strPassword, blnIsActive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_xUsersAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean, ByVal userState As Object)
            ' Lazy creation of the xUsers callback.
            If (Me.DownloadFromServer_xUsersOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_xUsersOperationCompleted = AddressOf Me.OnDownloadFromServer_xUsersOperationCompleted
            End If
            ' Two-element argument array in the declared order.
            Me.InvokeAsync("DownloadFromServer_xUsers", New Object() {strPassword, blnIsActive}, Me.DownloadFromServer_xUsersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the xUsers download.
        ''' </summary>
        Private Sub OnDownloadFromServer_xUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_xUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises DownloadFromServer_xUsersCompleted.
                RaiseEvent DownloadFromServer_xUsersCompleted(Me, New DownloadFromServer_xUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_PERSON", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_PERSON(ByVal strPassword As String, ByVal blnIsActive As Boolean) As System.Data.DataSet
            ' Uses the upper-case PERSON operation name exactly as it appears in the SOAP action;
            ' it sends the password and blnIsActive.
            Dim results() As Object = Me.Invoke("DownloadFromServer_PERSON", New Object() {strPassword, blnIsActive})
            ' Nothing is returned when no DataSet comes back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_PERSONAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean)
            ' Forwards with a Nothing state.
            Me.DownloadFromServer_PERSONAsync(strPassword, blnIsActive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_PERSONAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean, ByVal userState As Object)
            ' Cached on first use.
            If (Me.DownloadFromServer_PERSONOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_PERSONOperationCompleted = AddressOf Me.OnDownloadFromServer_PERSONOperationCompleted
            End If
            ' The name string must keep the same upper-case spelling as the action.
            Me.InvokeAsync("DownloadFromServer_PERSON", New Object() {strPassword, blnIsActive}, Me.DownloadFromServer_PERSONOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the PERSON download.
        ''' </summary>
        Private Sub OnDownloadFromServer_PERSONOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_PERSONCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event.
                RaiseEvent DownloadFromServer_PERSONCompleted(Me, New DownloadFromServer_PERSONCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFromServer_TEMPLATES", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFromServer_TEMPLATES(ByVal strPassword As String, ByVal blnIsActive As Boolean) As System.Data.DataSet
            ' Last download: the password and blnIsActive go out and the TEMPLATES DataSet comes
            ' back.
            Dim results() As Object = Me.Invoke("DownloadFromServer_TEMPLATES", New Object() {strPassword, blnIsActive})
            ' Nothing when the reply has no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_TEMPLATESAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean)
            ' Forwards both values without state.
            Me.DownloadFromServer_TEMPLATESAsync(strPassword, blnIsActive, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFromServer_TEMPLATESAsync(ByVal strPassword As String, ByVal blnIsActive As Boolean, ByVal userState As Object)
            ' Lazy creation of the final callback field.
            If (Me.DownloadFromServer_TEMPLATESOperationCompleted Is Nothing) Then
                Me.DownloadFromServer_TEMPLATESOperationCompleted = AddressOf Me.OnDownloadFromServer_TEMPLATESOperationCompleted
            End If
            ' The operation name and argument order match the blocking
            ' DownloadFromServer_TEMPLATES.
            Me.InvokeAsync("DownloadFromServer_TEMPLATES", New Object() {strPassword, blnIsActive}, Me.DownloadFromServer_TEMPLATESOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion for the TEMPLATES download, the last of the handlers.
        ''' </summary>
        Private Sub OnDownloadFromServer_TEMPLATESOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadFromServer_TEMPLATESCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the four values passed through unchanged.
                RaiseEvent DownloadFromServer_TEMPLATESCompleted(Me, New DownloadFromServer_TEMPLATESCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows the base method only to expose it on this type, and forwards userState
            ' unchanged. The base class uses it to find the pending call started with that same
            ' state object; calls started through the short overloads carry a Nothing state.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for an absolute URL whose host equals localHost in any letter case and
        ''' whose port is 1024 or higher. The constructor and the Url setter use it to decide when
        ''' default credentials are switched on or off automatically.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False before any parsing, so the constructor and setter can
            ' ask about a URL that was never set.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw UriFormatException,
            ' which then propagates out of the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
