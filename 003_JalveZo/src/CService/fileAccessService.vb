' SOAP client proxy for a remote file service that writes a byte chunk at an offset, reads a
' chunk, reports a file size and deletes a file. Each operation has a blocking form that goes
' through Invoke and an async form that goes through InvokeAsync. The async form's completion
' callback is created on first use and cached in a field, and it turns the framework's
' InvokeCompletedEventArgs into the matching Completed event. The constructor takes the endpoint
' from application settings. Url and UseDefaultCredentials shadow the base properties: default
' credentials switched on automatically for a localhost endpoint are switched off again when the
' Url moves to a non-local address, unless the caller set credentials explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="fileAccessServiceSoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class fileAccessService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these callback fields is assigned once, on the first async call of its
        ''' operation, and that same delegate is passed to InvokeAsync on every later call.
        ''' </summary>
        Private SaveFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetFileSizeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were chosen automatically for a local endpoint; in
        ''' that state alone the Url setter may switch them off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter, which can only clear credentials when the
            ' previous Url was a local one.
            Me.Url = My.MySettings.Default.JalveZo_CService_fileAccessService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Marked as not explicit so that a later move to a remote Url can undo the
                ' automatic choice.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, the flag is set so the Url setter never changes
                ' credentials on its own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base property, so code holding the object through a base-class
        ''' reference sets MyBase.Url directly and skips this credential logic.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old Url is local, credentials were not set
                ' explicitly, and the new Url is not local. Going from localhost:8080 to a remote
                ' host clears credentials; going from remote to remote leaves them alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even of the current value, marks credentials as explicit and
                ' stops the Url setter from overriding them later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event SaveFileCompleted As SaveFileCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFilesCompleted As GetFilesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetFileSizeCompleted As GetFileSizeCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteFilesCompleted As DeleteFilesCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveFile(ByVal filename As String, ByVal path As String, ByVal Offset As Long, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Buffer() As Byte)
            ' Blocking call with no return value; the argument array order must match the SOAP
            ' message parameters, and Buffer is sent as base64 because of the parameter attribute.
            Me.Invoke("SaveFile", New Object() {filename, path, Offset, Buffer})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveFileAsync(ByVal filename As String, ByVal path As String, ByVal Offset As Long, ByVal Buffer() As Byte)
            Me.SaveFileAsync(filename, path, Offset, Buffer, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveFileAsync(ByVal filename As String, ByVal path As String, ByVal Offset As Long, ByVal Buffer() As Byte, ByVal userState As Object)
            If (Me.SaveFileOperationCompleted Is Nothing) Then
                Me.SaveFileOperationCompleted = AddressOf Me.OnSaveFileOperationCompleted
            End If
            ' Returns at once; completion arrives later through the cached callback, with
            ' userState used to tell concurrent calls apart.
            Me.InvokeAsync("SaveFile", New Object() {filename, path, Offset, Buffer}, Me.SaveFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveFileOperationCompleted(ByVal arg As Object)
            ' SaveFileCompletedEvent is the event's backing delegate, so nothing is raised when no
            ' handler is attached.
            If (Not (Me.SaveFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs
                invokeArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Save has no result payload, so plain AsyncCompletedEventArgs carries only the
                ' error, the cancel flag and userState.
                RaiseEvent SaveFileCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFiles(ByVal filename As String, ByVal path As String, ByVal Offset As Long, ByVal BufferSize As Integer) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Offset and BufferSize describe the slice requested; the response part at index 0 is
            ' the returned byte chunk.
            Dim results() As Object = Me.Invoke("GetFiles", New Object() {filename, path, Offset, BufferSize})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFilesAsync(ByVal filename As String, ByVal path As String, ByVal Offset As Long, ByVal BufferSize As Integer)
            Me.GetFilesAsync(filename, path, Offset, BufferSize, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFilesAsync(ByVal filename As String, ByVal path As String, ByVal Offset As Long, ByVal BufferSize As Integer, ByVal userState As Object)
            If (Me.GetFilesOperationCompleted Is Nothing) Then
                Me.GetFilesOperationCompleted = AddressOf Me.OnGetFilesOperationCompleted
            End If
            ' Same lazy callback pattern as SaveFileAsync, sending the read parameters in the same
            ' order as the blocking GetFiles.
            Me.InvokeAsync("GetFiles", New Object() {filename, path, Offset, BufferSize}, Me.GetFilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs
                invokeArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is passed on so that GetFilesCompletedEventArgs.Result can
                ' unpack it once errors have been checked.
                RaiseEvent GetFilesCompleted(Me, New GetFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFileSize", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileSize(ByVal filename As String, ByVal path As String) As Long
            Dim results() As Object = Me.Invoke("GetFileSize", New Object() {filename, path})
            ' The first response part is cast to Long; with Option Strict Off, a mismatched part
            ' fails at run time rather than at compile time.
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetFileSizeAsync(ByVal filename As String, ByVal path As String)
            Me.GetFileSizeAsync(filename, path, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetFileSizeAsync(ByVal filename As String, ByVal path As String, ByVal userState As Object)
            If (Me.GetFileSizeOperationCompleted Is Nothing) Then
                Me.GetFileSizeOperationCompleted = AddressOf Me.OnGetFileSizeOperationCompleted
            End If
            Me.InvokeAsync("GetFileSize", New Object() {filename, path}, Me.GetFileSizeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetFileSizeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileSizeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs
                invokeArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Same unpacking scheme as GetFiles, but typed to Long through
                ' GetFileSizeCompletedEventArgs.
                RaiseEvent GetFileSizeCompleted(Me, New GetFileSizeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteFiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteFiles(ByVal filename As String, ByVal path As String)
            ' Blocking delete with no response payload; any failure surfaces as an exception from
            ' Invoke.
            Me.Invoke("DeleteFiles", New Object() {filename, path})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteFilesAsync(ByVal filename As String, ByVal path As String)
            Me.DeleteFilesAsync(filename, path, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteFilesAsync(ByVal filename As String, ByVal path As String, ByVal userState As Object)
            If (Me.DeleteFilesOperationCompleted Is Nothing) Then
                Me.DeleteFilesOperationCompleted = AddressOf Me.OnDeleteFilesOperationCompleted
            End If
            Me.InvokeAsync("DeleteFiles", New Object() {filename, path}, Me.DeleteFilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteFilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs
                invokeArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Like save, delete reports only the error, the cancel flag and userState.
                RaiseEvent DeleteFilesCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call whose userState matches the one passed in.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string returns False before any parsing happens.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws on a relative or malformed address, so such a Url raises
            ' an exception here instead of returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub SaveFileCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetFilesCompletedEventHandler(ByVal sender As Object, ByVal e As GetFilesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFilesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw response parts until Result is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Byte()
            Get
                ' RaiseExceptionIfNecessary throws if the call failed or was cancelled, so
                ' results(0) is only read after a successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Byte())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetFileSizeCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileSizeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFileSizeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw response parts until Result is read.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Long
            Get
                ' Throws on error or cancellation before the Long at index 0 is unboxed.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub DeleteFilesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
End Namespace
