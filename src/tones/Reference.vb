Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace tones

    ''' <summary>
    ''' SOAP client for the alert service. Each operation comes in a blocking form and an
    ''' event-based async form. One instance can run several async calls at once, but its Url and
    ''' credential settings are shared by all of them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="tonesSoap", [Namespace]:="http://belvetra.com/")>  _
    Public Class tones
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' One completion delegate field per operation, each filled in lazily by its Async method.
        ''' </summary>
        Private ListPagesByStationOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Each of these delegate fields is written and read only by its own userState overload.
        ''' The blocking methods never touch them, so an instance used only synchronously leaves
        ''' every field Nothing.
        ''' </summary>
        Private ListPagesByStation_DataTableOperationCompleted As System.Threading.SendOrPostCallback

        Private ListPagesOperationCompleted As System.Threading.SendOrPostCallback

        Private ListStationsOperationCompleted As System.Threading.SendOrPostCallback

        Private UploadFileOperationCompleted As System.Threading.SendOrPostCallback

        Private UploadFile_NonPostOperationCompleted As System.Threading.SendOrPostCallback

        Private GetRecordingAudioOperationCompleted As System.Threading.SendOrPostCallback

        Private GetRecordingFileOperationCompleted As System.Threading.SendOrPostCallback

        Private BuildNumbersOperationCompleted As System.Threading.SendOrPostCallback

        Private TruncateTonesFolderOperationCompleted As System.Threading.SendOrPostCallback

        Private TextToSpeechByStationOperationCompleted As System.Threading.SendOrPostCallback

        Private TextToSpeechByPhoneNumberOperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateBroadcast_OCNOperationCompleted As System.Threading.SendOrPostCallback

        Private Get_OCN_BroadcastDetailsOperationCompleted As System.Threading.SendOrPostCallback

        Private ConvertMP3toWavOperationCompleted As System.Threading.SendOrPostCallback

        Private SendSMSOperationCompleted As System.Threading.SendOrPostCallback

        Private SendMMSOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLastSMSOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' AddressOf binds the delegate to this instance, so each client object keeps its own
        ''' callbacks. Results from one instance never raise the events of another.
        ''' </summary>
        Private GetStationIDByWeatherKeyOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once UseDefaultCredentials reflects a caller's choice, or when the constructor
        ''' found a non-local address. While it is False, the Url setter may switch default
        ''' credentials off on its own.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Sets only Url and default credentials. Timeout, Credentials, proxy and the other
        ''' base-class settings keep their defaults until the caller changes them on the new
        ''' instance.
        ''' </summary>
        Public Sub New()
            ' Visual Basic requires the base constructor call to be the first statement. Url and
            ' UseDefaultCredentials below are base-class state, so they can only be set after it.
            MyBase.New
            ' The endpoint comes from application settings. Changing that setting changes the
            ' target of every call made through a new instance.
            Me.Url = My.MySettings.Default.CalleRo_tones_tones
            ' For a local endpoint, the logged-on Windows identity is sent by default. The flag is
            ' left False, so moving Url to a remote host later turns that off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the Shadows property, whose setter also sets
                ' useDefaultCredentialsSetExplicitly to True. The next line must stay after it, or
                ' the flag would remain True and the Url setter would never turn these credentials
                ' off.
                Me.UseDefaultCredentials = true
                ' Worked case: Url starts as localhost on port 8080, so credentials are on and the
                ' flag is False. The caller then assigns a remote host. The Url setter sees an old
                ' local address, a False flag and a new non-local address, and switches default
                ' credentials off.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, default credentials are left as the base class sets
                ' them. The flag is marked as if chosen explicitly, so later Url changes never
                ' switch them on or off.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also adjust default credentials.
        ''' Assignments made through a base-class reference skip that adjustment.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' No separate storage: the getter reads the base value, so this property and the
                ' base property always report the same address. Only the setter adds behaviour.
                Return MyBase.Url
            End Get
            Set
                ' The check reads MyBase.Url, which is still the old address at this point.
                ' Credentials are switched off only when three things hold: the old address was
                ' local, the current credentials came from the constructor rather than a caller,
                ' and the new address is not local. Moving the assignment below above this check
                ' would compare the new address with itself.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Sets the base property directly so useDefaultCredentialsSetExplicitly stays
                    ' False. Going through the Shadows property would mark the value as
                    ' caller-chosen, and later Url changes would stop adjusting it.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned even when the address is Nothing or not local. Only the credential
                ' adjustment above depends on the addresses.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows rather than Overrides. Code holding the object as SoapHttpClientProtocol calls
        ''' the base property and does not set the flag.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reads the base value directly, so a read through this type and a read through a
                ' SoapHttpClientProtocol reference agree even though the setters differ.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any caller assignment, including False, is final with respect to Url changes.
                ' The flag set below stops the Url setter from overriding it.
                MyBase.UseDefaultCredentials = value
                ' Runs after the base assignment on every caller write. The constructor's local
                ' branch relies on this happening and then clears the flag again itself.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' One completed event per operation. Results reach callers only through these events.
        ''' </summary>
        Public Event ListPagesByStationCompleted As ListPagesByStationCompletedEventHandler

        ''' <summary>
        ''' Its args carry a DataTable result. Attach handlers before the call completes, since the
        ''' completion method looks for subscribers only at that moment.
        ''' </summary>
        Public Event ListPagesByStation_DataTableCompleted As ListPagesByStation_DataTableCompletedEventHandler

        Public Event ListPagesCompleted As ListPagesCompletedEventHandler

        ''' <summary>
        ''' Its result is also a DataTable, built from the table the service returns.
        ''' </summary>
        Public Event ListStationsCompleted As ListStationsCompletedEventHandler

        Public Event UploadFileCompleted As UploadFileCompletedEventHandler

        Public Event UploadFile_NonPostCompleted As UploadFile_NonPostCompletedEventHandler

        ''' <summary>
        ''' Its result is the byte array decoded from the base64 element of the response.
        ''' </summary>
        Public Event GetRecordingAudioCompleted As GetRecordingAudioCompletedEventHandler

        Public Event GetRecordingFileCompleted As GetRecordingFileCompletedEventHandler

        Public Event BuildNumbersCompleted As BuildNumbersCompletedEventHandler

        Public Event TruncateTonesFolderCompleted As TruncateTonesFolderCompletedEventHandler

        Public Event TextToSpeechByStationCompleted As TextToSpeechByStationCompletedEventHandler

        Public Event TextToSpeechByPhoneNumberCompleted As TextToSpeechByPhoneNumberCompletedEventHandler

        Public Event UpdateBroadcast_OCNCompleted As UpdateBroadcast_OCNCompletedEventHandler

        Public Event Get_OCN_BroadcastDetailsCompleted As Get_OCN_BroadcastDetailsCompletedEventHandler

        Public Event ConvertMP3toWavCompleted As ConvertMP3toWavCompletedEventHandler

        ''' <summary>
        ''' Its result is a Boolean. As with the blocking SendSMS, a missing value is read as False.
        ''' </summary>
        Public Event SendSMSCompleted As SendSMSCompletedEventHandler

        Public Event SendMMSCompleted As SendMMSCompletedEventHandler

        Public Event GetLastSMSCompleted As GetLastSMSCompletedEventHandler

        Public Event GetStationIDByWeatherKeyCompleted As GetStationIDByWeatherKeyCompletedEventHandler

        ''' <summary>
        ''' Document-literal, wrapped: the arguments travel as child elements of an element named
        ''' after the operation, in the namespace given here. The SOAPAction value must match what
        ''' the service expects, or the call is rejected.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/ListPagesByStation", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListPagesByStation(ByVal stationID As String, ByVal recordingType As Integer) As String
            ' Blocks the calling thread until the response arrives or Timeout expires. A SOAP
            ' fault surfaces as SoapException and a transport failure as WebException; neither is
            ' caught here. The argument array must follow the declared parameter order of this
            ' method, because values are serialized by position into the wrapped request element.
            Dim results() As Object = Me.Invoke("ListPagesByStation", New Object() {stationID, recordingType})
            ' Invoke returns the return value at index 0, followed by any out parameters. Every
            ' operation in this class has only a return value.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState. A call started this way cannot be told apart from others
        ''' with the same state in CancelAsync or in the completed handler.
        ''' </summary>
        Public Overloads Sub ListPagesByStationAsync(ByVal stationID As String, ByVal recordingType As Integer)
            ' Funnels into the three-argument overload, so the delegate setup and the InvokeAsync
            ' call for this operation exist in one place only.
            Me.ListPagesByStationAsync(stationID, recordingType, Nothing)
        End Sub

        ''' <summary>
        ''' InvokeAsync finds the operation by the name string and uses the attributes of the
        ''' blocking method with that name. Renaming ListPagesByStation without changing the strings
        ''' here and in the blocking form breaks both. userState reaches the completed event args
        ''' unchanged, so a handler can match a result to the call that started it.
        ''' </summary>
        Public Overloads Sub ListPagesByStationAsync(ByVal stationID As String, ByVal recordingType As Integer, ByVal userState As Object)
            ' The completion delegate is created on first use and then reused for every later
            ' async call of this operation. The same pattern repeats for each operation below.
            If (Me.ListPagesByStationOperationCompleted Is Nothing) Then
                ' The check and the assignment are not locked. If two threads start the first call
                ' together, each may create a delegate, but both target the same method, so either
                ' one delivers the result.
                Me.ListPagesByStationOperationCompleted = AddressOf Me.OnListPagesByStationOperationCompleted
            End If
            ' Returns at once. The result arrives later through
            ' OnListPagesByStationOperationCompleted, which is posted through the synchronization
            ' context captured when the call starts.
            Me.InvokeAsync("ListPagesByStation", New Object() {stationID, recordingType}, Me.ListPagesByStationOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when an async call finishes, whether it succeeded, failed or was cancelled. It
        ''' receives InvokeCompletedEventArgs from the base class.
        ''' </summary>
        Private Sub OnListPagesByStationOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result is dropped, and so is any error; nothing is thrown to
            ' the caller. ListPagesByStationCompletedEvent is the backing field Visual Basic
            ' creates for the event.
            If (Not (Me.ListPagesByStationCompletedEvent) Is Nothing) Then
                ' The base class passes InvokeCompletedEventArgs as arg. Results, Error, Cancelled
                ' and UserState go into the operation's own args in that order, which must match
                ' that class's constructor.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation travel inside the event args. Reading Result on the args
                ' when Error is set or Cancelled is True raises an exception instead of returning
                ' a value.
                RaiseEvent ListPagesByStationCompleted(Me, New ListPagesByStationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same binding as ListPagesByStation. Only the operation name in the SOAPAction differs,
        ''' and it must name this operation for the service to route the request here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/ListPagesByStation_DataTable", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListPagesByStation_DataTable(ByVal stationID As Integer, ByVal qty As Integer) As System.Data.DataTable
            ' stationID is an Integer here but a String in ListPagesByStation. Both go as element
            ' text, but a caller moving between the two overloads must convert the value. The
            ' operation name string must match this method's name, because Invoke looks up the
            ' method metadata by that name.
            Dim results() As Object = Me.Invoke("ListPagesByStation_DataTable", New Object() {stationID, qty})
            ' A Nothing result passes through CType as Nothing, so check it before reading Rows. A
            ' value of any other type would fail here with InvalidCastException.
            Return CType(results(0),System.Data.DataTable)
        End Function

        Public Overloads Sub ListPagesByStation_DataTableAsync(ByVal stationID As Integer, ByVal qty As Integer)
            ' Passes Nothing as userState, the same as the other convenience overloads.
            Me.ListPagesByStation_DataTableAsync(stationID, qty, Nothing)
        End Sub

        Public Overloads Sub ListPagesByStation_DataTableAsync(ByVal stationID As Integer, ByVal qty As Integer, ByVal userState As Object)
            If (Me.ListPagesByStation_DataTableOperationCompleted Is Nothing) Then
                Me.ListPagesByStation_DataTableOperationCompleted = AddressOf Me.OnListPagesByStation_DataTableOperationCompleted
            End If
            ' The argument array repeats the blocking form's order, stationID then qty. A mismatch
            ' would put each value into the wrong element.
            Me.InvokeAsync("ListPagesByStation_DataTable", New Object() {stationID, qty}, Me.ListPagesByStation_DataTableOperationCompleted, userState)
        End Sub

        Private Sub OnListPagesByStation_DataTableOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field before building anything, so with no listener the
            ' event args object is never created.
            If (Not (Me.ListPagesByStation_DataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListPagesByStation_DataTableCompleted(Me, New ListPagesByStation_DataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/ListPages", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListPages() As String
            ' An empty argument array: this operation sends a wrapper element with no children.
            Dim results() As Object = Me.Invoke("ListPages", New Object(-1) {})
            ' If the response carries no return element, results(0) is Nothing and the caller gets
            ' Nothing rather than a String value.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ListPagesAsync()
            ' Same convenience pattern with no operation arguments. Only the userState, here
            ' Nothing, is passed on.
            Me.ListPagesAsync(Nothing)
        End Sub

        Public Overloads Sub ListPagesAsync(ByVal userState As Object)
            If (Me.ListPagesOperationCompleted Is Nothing) Then
                Me.ListPagesOperationCompleted = AddressOf Me.OnListPagesOperationCompleted
            End If
            ' The empty argument array matches the blocking form. The wrapped request therefore
            ' has no child elements, just as in ListPages.
            Me.InvokeAsync("ListPages", New Object(-1) {}, Me.ListPagesOperationCompleted, userState)
        End Sub

        Private Sub OnListPagesOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListPagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListPagesCompleted(Me, New ListPagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/ListStations", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ListStations() As System.Data.DataTable
            Dim results() As Object = Me.Invoke("ListStations", New Object(-1) {})
            ' The table is deserialized from the response. Its columns are whatever the service
            ' defines, so callers should look columns up by the service's names rather than by
            ' position.
            Return CType(results(0),System.Data.DataTable)
        End Function

        Public Overloads Sub ListStationsAsync()
            Me.ListStationsAsync(Nothing)
        End Sub

        Public Overloads Sub ListStationsAsync(ByVal userState As Object)
            If (Me.ListStationsOperationCompleted Is Nothing) Then
                Me.ListStationsOperationCompleted = AddressOf Me.OnListStationsOperationCompleted
            End If
            ' Like ListStations, this sends no arguments. The result reaches callers only through
            ' ListStationsCompletedEventArgs.
            Me.InvokeAsync("ListStations", New Object(-1) {}, Me.ListStationsOperationCompleted, userState)
        End Sub

        Private Sub OnListStationsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ListStationsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ListStationsCompleted(Me, New ListStationsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/UploadFile", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile() As String
            ' The request carries no arguments, so no file content travels in this message.
            ' UploadFile_NonPost is the operation here that sends bytes, as its first argument.
            Dim results() As Object = Me.Invoke("UploadFile", New Object(-1) {})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub UploadFileAsync()
            Me.UploadFileAsync(Nothing)
        End Sub

        Public Overloads Sub UploadFileAsync(ByVal userState As Object)
            If (Me.UploadFileOperationCompleted Is Nothing) Then
                Me.UploadFileOperationCompleted = AddressOf Me.OnUploadFileOperationCompleted
            End If
            Me.InvokeAsync("UploadFile", New Object(-1) {}, Me.UploadFileOperationCompleted, userState)
        End Sub

        Private Sub OnUploadFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadFileCompleted(Me, New UploadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/UploadFile_NonPost", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadFile_NonPost(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal f() As Byte, ByVal filename As String, ByVal stationid As Integer, ByVal key As String, ByVal type As Integer) As String
            ' Arguments are serialized in the order f, filename, stationid, key, type. That order
            ' must match the declared parameters.
            Dim results() As Object = Me.Invoke("UploadFile_NonPost", New Object() {f, filename, stationid, key, type})
            ' The returned String is whatever the service puts in its response element. This
            ' client does not inspect or check it.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub UploadFile_NonPostAsync(ByVal f() As Byte, ByVal filename As String, ByVal stationid As Integer, ByVal key As String, ByVal type As Integer)
            ' Five values pass on unchanged, in the blocking form's order: f, filename, stationid,
            ' key, type.
            Me.UploadFile_NonPostAsync(f, filename, stationid, key, type, Nothing)
        End Sub

        Public Overloads Sub UploadFile_NonPostAsync(ByVal f() As Byte, ByVal filename As String, ByVal stationid As Integer, ByVal key As String, ByVal type As Integer, ByVal userState As Object)
            If (Me.UploadFile_NonPostOperationCompleted Is Nothing) Then
                Me.UploadFile_NonPostOperationCompleted = AddressOf Me.OnUploadFile_NonPostOperationCompleted
            End If
            ' The async call has no XmlElementAttribute of its own. Because the operation is found
            ' by name, the base64 setting on the blocking method's f parameter applies here too.
            ' Base64 makes the payload about four thirds the file size: 3,000 bytes become 4,000
            ' characters.
            Me.InvokeAsync("UploadFile_NonPost", New Object() {f, filename, stationid, key, type}, Me.UploadFile_NonPostOperationCompleted, userState)
        End Sub

        Private Sub OnUploadFile_NonPostOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadFile_NonPostCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled reach the handler unchanged. A failed upload shows up only
                ' there, never as an exception from UploadFile_NonPostAsync itself.
                RaiseEvent UploadFile_NonPostCompleted(Me, New UploadFile_NonPostCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/GetRecordingAudio", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRecordingAudio(ByVal RecordingID As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' RecordingID is the only argument and goes as an Integer element.
            Dim results() As Object = Me.Invoke("GetRecordingAudio", New Object() {RecordingID})
            ' The serializer decodes the base64 response text back to bytes: 4,000 characters
            ' without padding give 3,000 bytes. A missing element gives Nothing, not an empty
            ' array.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetRecordingAudioAsync(ByVal RecordingID As Integer)
            Me.GetRecordingAudioAsync(RecordingID, Nothing)
        End Sub

        Public Overloads Sub GetRecordingAudioAsync(ByVal RecordingID As Integer, ByVal userState As Object)
            If (Me.GetRecordingAudioOperationCompleted Is Nothing) Then
                Me.GetRecordingAudioOperationCompleted = AddressOf Me.OnGetRecordingAudioOperationCompleted
            End If
            Me.InvokeAsync("GetRecordingAudio", New Object() {RecordingID}, Me.GetRecordingAudioOperationCompleted, userState)
        End Sub

        Private Sub OnGetRecordingAudioOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRecordingAudioCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRecordingAudioCompleted(Me, New GetRecordingAudioCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/GetRecordingFile", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRecordingFile(ByVal RecordingID As Integer) As String
            Dim results() As Object = Me.Invoke("GetRecordingFile", New Object() {RecordingID})
            ' Uses the same RecordingID argument as GetRecordingAudio, but the result is a String
            ' rather than bytes. Its content is whatever the service sends.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetRecordingFileAsync(ByVal RecordingID As Integer)
            Me.GetRecordingFileAsync(RecordingID, Nothing)
        End Sub

        Public Overloads Sub GetRecordingFileAsync(ByVal RecordingID As Integer, ByVal userState As Object)
            If (Me.GetRecordingFileOperationCompleted Is Nothing) Then
                Me.GetRecordingFileOperationCompleted = AddressOf Me.OnGetRecordingFileOperationCompleted
            End If
            Me.InvokeAsync("GetRecordingFile", New Object() {RecordingID}, Me.GetRecordingFileOperationCompleted, userState)
        End Sub

        Private Sub OnGetRecordingFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRecordingFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRecordingFileCompleted(Me, New GetRecordingFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/BuildNumbers", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BuildNumbers(ByVal stationID As Integer) As String
            ' Sends a single Integer stationID. This client adds no check on the value.
            Dim results() As Object = Me.Invoke("BuildNumbers", New Object() {stationID})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub BuildNumbersAsync(ByVal stationID As Integer)
            Me.BuildNumbersAsync(stationID, Nothing)
        End Sub

        Public Overloads Sub BuildNumbersAsync(ByVal stationID As Integer, ByVal userState As Object)
            If (Me.BuildNumbersOperationCompleted Is Nothing) Then
                Me.BuildNumbersOperationCompleted = AddressOf Me.OnBuildNumbersOperationCompleted
            End If
            ' One delegate per operation means results of BuildNumbers calls always arrive through
            ' BuildNumbersCompleted, however many are pending.
            Me.InvokeAsync("BuildNumbers", New Object() {stationID}, Me.BuildNumbersOperationCompleted, userState)
        End Sub

        Private Sub OnBuildNumbersOperationCompleted(ByVal arg As Object)
            If (Not (Me.BuildNumbersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BuildNumbersCompleted(Me, New BuildNumbersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/TruncateTonesFolder", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TruncateTonesFolder() As String
            ' No argument or confirmation is sent. Every call to this method, blocking or async,
            ' sends the request as is.
            Dim results() As Object = Me.Invoke("TruncateTonesFolder", New Object(-1) {})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub TruncateTonesFolderAsync()
            Me.TruncateTonesFolderAsync(Nothing)
        End Sub

        Public Overloads Sub TruncateTonesFolderAsync(ByVal userState As Object)
            If (Me.TruncateTonesFolderOperationCompleted Is Nothing) Then
                Me.TruncateTonesFolderOperationCompleted = AddressOf Me.OnTruncateTonesFolderOperationCompleted
            End If
            Me.InvokeAsync("TruncateTonesFolder", New Object(-1) {}, Me.TruncateTonesFolderOperationCompleted, userState)
        End Sub

        Private Sub OnTruncateTonesFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.TruncateTonesFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TruncateTonesFolderCompleted(Me, New TruncateTonesFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/TextToSpeechByStation", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TextToSpeechByStation(ByVal stationID As Integer, ByVal Message As String) As String
            ' The order is stationID, then Message, matching the parameter order. Message goes as
            ' element text exactly as passed.
            Dim results() As Object = Me.Invoke("TextToSpeechByStation", New Object() {stationID, Message})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub TextToSpeechByStationAsync(ByVal stationID As Integer, ByVal Message As String)
            Me.TextToSpeechByStationAsync(stationID, Message, Nothing)
        End Sub

        Public Overloads Sub TextToSpeechByStationAsync(ByVal stationID As Integer, ByVal Message As String, ByVal userState As Object)
            If (Me.TextToSpeechByStationOperationCompleted Is Nothing) Then
                Me.TextToSpeechByStationOperationCompleted = AddressOf Me.OnTextToSpeechByStationOperationCompleted
            End If
            Me.InvokeAsync("TextToSpeechByStation", New Object() {stationID, Message}, Me.TextToSpeechByStationOperationCompleted, userState)
        End Sub

        Private Sub OnTextToSpeechByStationOperationCompleted(ByVal arg As Object)
            If (Not (Me.TextToSpeechByStationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TextToSpeechByStationCompleted(Me, New TextToSpeechByStationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/TextToSpeechByPhoneNumber", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TextToSpeechByPhoneNumber(ByVal phoneNumber As String, ByVal Message As String) As String
            ' phoneNumber is sent as text exactly as given. This client applies no formatting or
            ' validation before the call.
            Dim results() As Object = Me.Invoke("TextToSpeechByPhoneNumber", New Object() {phoneNumber, Message})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub TextToSpeechByPhoneNumberAsync(ByVal phoneNumber As String, ByVal Message As String)
            Me.TextToSpeechByPhoneNumberAsync(phoneNumber, Message, Nothing)
        End Sub

        Public Overloads Sub TextToSpeechByPhoneNumberAsync(ByVal phoneNumber As String, ByVal Message As String, ByVal userState As Object)
            If (Me.TextToSpeechByPhoneNumberOperationCompleted Is Nothing) Then
                Me.TextToSpeechByPhoneNumberOperationCompleted = AddressOf Me.OnTextToSpeechByPhoneNumberOperationCompleted
            End If
            Me.InvokeAsync("TextToSpeechByPhoneNumber", New Object() {phoneNumber, Message}, Me.TextToSpeechByPhoneNumberOperationCompleted, userState)
        End Sub

        Private Sub OnTextToSpeechByPhoneNumberOperationCompleted(ByVal arg As Object)
            If (Not (Me.TextToSpeechByPhoneNumberCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TextToSpeechByPhoneNumberCompleted(Me, New TextToSpeechByPhoneNumberCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/UpdateBroadcast_OCN", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateBroadcast_OCN(ByVal stationID As Integer, ByVal broadcastID As String) As String
            ' broadcastID is a String here and in Get_OCN_BroadcastDetails, while stationID stays
            ' an Integer. Callers must keep these types when passing a value from one result to
            ' another call.
            Dim results() As Object = Me.Invoke("UpdateBroadcast_OCN", New Object() {stationID, broadcastID})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub UpdateBroadcast_OCNAsync(ByVal stationID As Integer, ByVal broadcastID As String)
            Me.UpdateBroadcast_OCNAsync(stationID, broadcastID, Nothing)
        End Sub

        Public Overloads Sub UpdateBroadcast_OCNAsync(ByVal stationID As Integer, ByVal broadcastID As String, ByVal userState As Object)
            If (Me.UpdateBroadcast_OCNOperationCompleted Is Nothing) Then
                Me.UpdateBroadcast_OCNOperationCompleted = AddressOf Me.OnUpdateBroadcast_OCNOperationCompleted
            End If
            Me.InvokeAsync("UpdateBroadcast_OCN", New Object() {stationID, broadcastID}, Me.UpdateBroadcast_OCNOperationCompleted, userState)
        End Sub

        Private Sub OnUpdateBroadcast_OCNOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateBroadcast_OCNCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateBroadcast_OCNCompleted(Me, New UpdateBroadcast_OCNCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/Get_OCN_BroadcastDetails", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Get_OCN_BroadcastDetails(ByVal broadcastID As String) As String
            ' Takes only broadcastID. The String result is passed back as received, with no
            ' parsing here.
            Dim results() As Object = Me.Invoke("Get_OCN_BroadcastDetails", New Object() {broadcastID})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub Get_OCN_BroadcastDetailsAsync(ByVal broadcastID As String)
            Me.Get_OCN_BroadcastDetailsAsync(broadcastID, Nothing)
        End Sub

        Public Overloads Sub Get_OCN_BroadcastDetailsAsync(ByVal broadcastID As String, ByVal userState As Object)
            If (Me.Get_OCN_BroadcastDetailsOperationCompleted Is Nothing) Then
                Me.Get_OCN_BroadcastDetailsOperationCompleted = AddressOf Me.OnGet_OCN_BroadcastDetailsOperationCompleted
            End If
            Me.InvokeAsync("Get_OCN_BroadcastDetails", New Object() {broadcastID}, Me.Get_OCN_BroadcastDetailsOperationCompleted, userState)
        End Sub

        Private Sub OnGet_OCN_BroadcastDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.Get_OCN_BroadcastDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Get_OCN_BroadcastDetailsCompleted(Me, New Get_OCN_BroadcastDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/ConvertMP3toWav", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ConvertMP3toWav(ByVal MP3FileID As Integer, ByVal WavFile As String) As String
            ' MP3FileID is an Integer and WavFile a String, sent in that order. The returned
            ' String comes straight from the response element.
            Dim results() As Object = Me.Invoke("ConvertMP3toWav", New Object() {MP3FileID, WavFile})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub ConvertMP3toWavAsync(ByVal MP3FileID As Integer, ByVal WavFile As String)
            Me.ConvertMP3toWavAsync(MP3FileID, WavFile, Nothing)
        End Sub

        Public Overloads Sub ConvertMP3toWavAsync(ByVal MP3FileID As Integer, ByVal WavFile As String, ByVal userState As Object)
            If (Me.ConvertMP3toWavOperationCompleted Is Nothing) Then
                Me.ConvertMP3toWavOperationCompleted = AddressOf Me.OnConvertMP3toWavOperationCompleted
            End If
            Me.InvokeAsync("ConvertMP3toWav", New Object() {MP3FileID, WavFile}, Me.ConvertMP3toWavOperationCompleted, userState)
        End Sub

        Private Sub OnConvertMP3toWavOperationCompleted(ByVal arg As Object)
            If (Not (Me.ConvertMP3toWavCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConvertMP3toWavCompleted(Me, New ConvertMP3toWavCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/SendSMS", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendSMS(ByVal StationID As Integer, ByVal Message As String, ByVal TimeOffset As Integer) As Boolean
            ' TimeOffset goes as an Integer with no range check here. What its value means is up
            ' to the service.
            Dim results() As Object = Me.Invoke("SendSMS", New Object() {StationID, Message, TimeOffset})
            ' CType of Nothing to Boolean yields False in Visual Basic. A missing value therefore
            ' reads the same as a False result from the service. The same applies to SendMMS.
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub SendSMSAsync(ByVal StationID As Integer, ByVal Message As String, ByVal TimeOffset As Integer)
            Me.SendSMSAsync(StationID, Message, TimeOffset, Nothing)
        End Sub

        Public Overloads Sub SendSMSAsync(ByVal StationID As Integer, ByVal Message As String, ByVal TimeOffset As Integer, ByVal userState As Object)
            If (Me.SendSMSOperationCompleted Is Nothing) Then
                Me.SendSMSOperationCompleted = AddressOf Me.OnSendSMSOperationCompleted
            End If
            ' The Boolean result is available only in SendSMSCompletedEventArgs. When Error is set
            ' or the call was cancelled, there is no Boolean to read.
            Me.InvokeAsync("SendSMS", New Object() {StationID, Message, TimeOffset}, Me.SendSMSOperationCompleted, userState)
        End Sub

        Private Sub OnSendSMSOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendSMSCompleted(Me, New SendSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/SendMMS", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMMS(ByVal StationID As Integer, ByVal Message As String, ByVal TimeOffset As Integer) As Boolean
            Dim results() As Object = Me.Invoke("SendMMS", New Object() {StationID, Message, TimeOffset})
            ' Same three arguments, in the same order, as SendSMS. Only the operation name and
            ' SOAPAction differ, so mixing up the two names sends the message through the other
            ' operation.
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub SendMMSAsync(ByVal StationID As Integer, ByVal Message As String, ByVal TimeOffset As Integer)
            Me.SendMMSAsync(StationID, Message, TimeOffset, Nothing)
        End Sub

        Public Overloads Sub SendMMSAsync(ByVal StationID As Integer, ByVal Message As String, ByVal TimeOffset As Integer, ByVal userState As Object)
            If (Me.SendMMSOperationCompleted Is Nothing) Then
                Me.SendMMSOperationCompleted = AddressOf Me.OnSendMMSOperationCompleted
            End If
            Me.InvokeAsync("SendMMS", New Object() {StationID, Message, TimeOffset}, Me.SendMMSOperationCompleted, userState)
        End Sub

        Private Sub OnSendMMSOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendMMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendMMSCompleted(Me, New SendMMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/GetLastSMS", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLastSMS(ByVal StationID As Integer) As String
            ' Sends only StationID. The result is a String, passed on as received.
            Dim results() As Object = Me.Invoke("GetLastSMS", New Object() {StationID})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetLastSMSAsync(ByVal StationID As Integer)
            Me.GetLastSMSAsync(StationID, Nothing)
        End Sub

        Public Overloads Sub GetLastSMSAsync(ByVal StationID As Integer, ByVal userState As Object)
            If (Me.GetLastSMSOperationCompleted Is Nothing) Then
                Me.GetLastSMSOperationCompleted = AddressOf Me.OnGetLastSMSOperationCompleted
            End If
            Me.InvokeAsync("GetLastSMS", New Object() {StationID}, Me.GetLastSMSOperationCompleted, userState)
        End Sub

        Private Sub OnGetLastSMSOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLastSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLastSMSCompleted(Me, New GetLastSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://belvetra.com/GetStationIDByWeatherKey", RequestNamespace:="http://belvetra.com/", ResponseNamespace:="http://belvetra.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStationIDByWeatherKey(ByVal weatherKey As Integer) As String
            ' Takes an Integer key but returns the station ID as a String. Most operations here
            ' take stationID as an Integer, so convert the result before passing it on;
            ' ListPagesByStation is the one that takes it as a String.
            Dim results() As Object = Me.Invoke("GetStationIDByWeatherKey", New Object() {weatherKey})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetStationIDByWeatherKeyAsync(ByVal weatherKey As Integer)
            Me.GetStationIDByWeatherKeyAsync(weatherKey, Nothing)
        End Sub

        Public Overloads Sub GetStationIDByWeatherKeyAsync(ByVal weatherKey As Integer, ByVal userState As Object)
            If (Me.GetStationIDByWeatherKeyOperationCompleted Is Nothing) Then
                Me.GetStationIDByWeatherKeyOperationCompleted = AddressOf Me.OnGetStationIDByWeatherKeyOperationCompleted
            End If
            ' Same lazy-delegate pattern as every other operation. The delegate created on the
            ' first call is reused for all later calls on this instance.
            Me.InvokeAsync("GetStationIDByWeatherKey", New Object() {weatherKey}, Me.GetStationIDByWeatherKeyOperationCompleted, userState)
        End Sub

        Private Sub OnGetStationIDByWeatherKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStationIDByWeatherKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As in the other completion methods, the handler runs only if at least one
                ' subscriber is attached when the call finishes.
                RaiseEvent GetStationIDByWeatherKeyCompleted(Me, New GetStationIDByWeatherKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Cancels the pending async call that was started with this userState. Give each call that
        ''' may need cancelling its own state object. The cancelled call still completes, with
        ''' Cancelled set in its event args.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Adds nothing to the base call. The behaviour is the same whether it is called
            ' through this type or through a base-class reference.
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Decides whether the endpoint counts as a local development server. Nothing gives False
        ''' before any parsing. Only a host spelled "localhost" (any letter case) on port 1024 or
        ''' higher passes. The constructor and the Url setter both depend on this answer.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing is tested first because New Uri throws ArgumentNullException when given
            ' Nothing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri needs an absolute URI. A relative or malformed Url setting throws
            ' UriFormatException here, so the constructor fails before any call is made.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Port is the explicit port, or the scheme's default when none is given. Localhost
            ' with port 8080 passes. With no port, http gives 80 and https 443, and both fail. The
            ' host test compares text only, so a numeric loopback address or the machine's name
            ' fails even on port 8080.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Reached only when both conditions hold. The constructor then turns on default
                ' credentials for this endpoint.
                Return true
            End If
            ' Any other absolute address counts as non-local.
            Return false
        End Function
    End Class

End Namespace
