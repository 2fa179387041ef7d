' Acts as a SOAP client for a remote publication service with three RPC operations: two fetch
' arrays of publicacao records for a date range, group code and export flag, and one sends a
' single string and gets an Integer back. Each operation has a blocking method that goes through
' Invoke and returns the first element of the results array. Each also has an asynchronous pair
' that goes through InvokeAsync with a cached callback and a private handler that wraps the
' outcome in a typed event-args object and raises the matching event. The Url and
' UseDefaultCredentials properties shadow the base ones and share one flag, so moving the endpoint
' off a localhost high port can turn default credentials back off unless the caller chose them.
' publicacao is a plain record with one property per SOAP field.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace br.adv.advise.webservice
    
    '''<remarks/>
    <System.Xml.Serialization.SoapIncludeAttribute(GetType(publicacao)),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="integracaoPublicacaoBinding", [Namespace]:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class integracaoPublicacao
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for getPublicacoesAsync, created on the first async call and reused
        ''' by every later one; the other two callback fields follow the same pattern for their
        ''' operations.
        ''' </summary>
        Private getPublicacoesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getPublicacoesDescricaoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private setPublicacoesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor switched default credentials on by itself for a
        ''' localhost URL. It becomes True once the caller assigns UseDefaultCredentials, or at
        ''' construction when the configured URL is not local. While it stays False, the Url setter
        ''' may switch credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application settings and is assigned through the
            ' shadowed Url setter, not straight to the base property.
            Me.Url = My.MySettings.Default.TELBEVIA_br_adv_advise_webservice_integracaoPublicacao
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the shadowed setter does not run, which
                    ' would mark the credentials as explicitly chosen and stop later resets.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base URL is replaced only after the check, because the check needs the old
                ' value through MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any assignment, even one repeating the current value, marks the choice as
                ' explicit, so no later Url change will reset it.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event getPublicacoesCompleted As getPublicacoesCompletedEventHandler
        
        '''<remarks/>
        Public Event getPublicacoesDescricaoCompleted As getPublicacoesDescricaoCompletedEventHandler
        
        '''<remarks/>
        Public Event setPublicacoesCompleted As setPublicacoesCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:http://webservice.advise.adv.br/integracaoPublicacao.php#getPublicacoes", RequestNamespace:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php", ResponseNamespace:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php")>  _
        Function getPublicacoes(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> publicacao()
            ' Invoke sends the six arguments in this order as the RPC parameters and blocks until
            ' the response arrives; a SOAP fault or transport failure is thrown as an exception
            ' here, not returned. The two dates go through as strings, and this method does not
            ' check their format.
            Dim results() As Object = Me.Invoke("getPublicacoes", New Object() {strUsuario, strSenha, dteDataInicial, dteDataFinal, intCodGrupo, intExportada})
            ' The response's "return" element comes back as the first element of results and is
            ' cast to the record array.
            Return CType(results(0),publicacao())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getPublicacoesAsync(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer)
            ' Starts the call with userState Nothing, so handlers cannot tell concurrent calls
            ' apart by UserState; use the other overload with a distinct object for that.
            Me.getPublicacoesAsync(strUsuario, strSenha, dteDataInicial, dteDataFinal, intCodGrupo, intExportada, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getPublicacoesAsync(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer, ByVal userState As Object)
            ' The delegate is built only once and kept in the field, so repeated async calls share
            ' one callback instance.
            If (Me.getPublicacoesOperationCompleted Is Nothing) Then
                Me.getPublicacoesOperationCompleted = AddressOf Me.OngetPublicacoesOperationCompleted
            End If
            ' Returns immediately; when the request finishes, the base class calls the cached
            ' callback with an InvokeCompletedEventArgs carrying results, error, cancellation and
            ' userState.
            Me.InvokeAsync("getPublicacoes", New Object() {strUsuario, strSenha, dteDataInicial, dteDataFinal, intCodGrupo, intExportada}, Me.getPublicacoesOperationCompleted, userState)
        End Sub
        
        Private Sub OngetPublicacoesOperationCompleted(ByVal arg As Object)
            ' Reads the compiler-provided backing field of the event; when nobody has subscribed,
            ' the outcome of the call, including any error, is dropped here.
            If (Not (Me.getPublicacoesCompletedEvent) Is Nothing) Then
                ' The base class always passes an InvokeCompletedEventArgs to this callback, so
                ' the cast relies on that.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed over unchanged; the event-args Result property
                ' later takes element 0 and throws if the call failed or was cancelled.
                RaiseEvent getPublicacoesCompleted(Me, New getPublicacoesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:http://webservice.advise.adv.br/integracaoPublicacao.php#getPublicacoesDescricao", RequestNamespace:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php", ResponseNamespace:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php")>  _
        Function getPublicacoesDescricao(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer) As <System.Xml.Serialization.SoapElementAttribute("return")> publicacao()
            ' Same request shape as getPublicacoes, with identical parameters and result type, but
            ' sent as the getPublicacoesDescricao operation.
            Dim results() As Object = Me.Invoke("getPublicacoesDescricao", New Object() {strUsuario, strSenha, dteDataInicial, dteDataFinal, intCodGrupo, intExportada})
            Return CType(results(0),publicacao())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getPublicacoesDescricaoAsync(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer)
            ' Delegates with userState Nothing, like the getPublicacoes overload.
            Me.getPublicacoesDescricaoAsync(strUsuario, strSenha, dteDataInicial, dteDataFinal, intCodGrupo, intExportada, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getPublicacoesDescricaoAsync(ByVal strUsuario As String, ByVal strSenha As String, ByVal dteDataInicial As String, ByVal dteDataFinal As String, ByVal intCodGrupo As Integer, ByVal intExportada As Integer, ByVal userState As Object)
            ' Lazily creates and caches this operation's own callback, separate from the
            ' getPublicacoes one, so each event is raised only for its own operation.
            If (Me.getPublicacoesDescricaoOperationCompleted Is Nothing) Then
                Me.getPublicacoesDescricaoOperationCompleted = AddressOf Me.OngetPublicacoesDescricaoOperationCompleted
            End If
            ' Completion arrives at OngetPublicacoesDescricaoOperationCompleted.
            Me.InvokeAsync("getPublicacoesDescricao", New Object() {strUsuario, strSenha, dteDataInicial, dteDataFinal, intCodGrupo, intExportada}, Me.getPublicacoesDescricaoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetPublicacoesDescricaoOperationCompleted(ByVal arg As Object)
            ' Without subscribers the completed call is discarded.
            If (Not (Me.getPublicacoesDescricaoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw outcome in the descricao-specific args type so handlers get a
                ' typed Result.
                RaiseEvent getPublicacoesDescricaoCompleted(Me, New getPublicacoesDescricaoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:http://webservice.advise.adv.br/integracaoPublicacao.php#setPublicacoes", RequestNamespace:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php", ResponseNamespace:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php")>  _
        Function setPublicacoes(ByVal strUsuario As String, ByVal strSenha As String, ByVal strCodAnoPublicacao As String) As <System.Xml.Serialization.SoapElementAttribute("return")> Integer
            ' Sends only the two credential strings and one code string; the server's answer is a
            ' single integer.
            Dim results() As Object = Me.Invoke("setPublicacoes", New Object() {strUsuario, strSenha, strCodAnoPublicacao})
            ' Unboxes the first result to Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub setPublicacoesAsync(ByVal strUsuario As String, ByVal strSenha As String, ByVal strCodAnoPublicacao As String)
            ' Delegates with userState Nothing.
            Me.setPublicacoesAsync(strUsuario, strSenha, strCodAnoPublicacao, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub setPublicacoesAsync(ByVal strUsuario As String, ByVal strSenha As String, ByVal strCodAnoPublicacao As String, ByVal userState As Object)
            ' Caches the callback for setPublicacoes on first use.
            If (Me.setPublicacoesOperationCompleted Is Nothing) Then
                Me.setPublicacoesOperationCompleted = AddressOf Me.OnsetPublicacoesOperationCompleted
            End If
            ' Completion arrives at OnsetPublicacoesOperationCompleted.
            Me.InvokeAsync("setPublicacoes", New Object() {strUsuario, strSenha, strCodAnoPublicacao}, Me.setPublicacoesOperationCompleted, userState)
        End Sub
        
        Private Sub OnsetPublicacoesOperationCompleted(ByVal arg As Object)
            ' No subscriber means the integer result and any error are not surfaced.
            If (Not (Me.setPublicacoesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, error, cancellation and userState are copied across unchanged into the
                ' typed args.
                RaiseEvent setPublicacoesCompleted(Me, New setPublicacoesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Makes the base class's protected cancellation public. It matches a pending async
            ' call by its userState, and a call cancelled this way completes with Cancelled set,
            ' so its Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Guards the Uri constructor below, which rejects Nothing; a non-absolute URL still
            ' makes that constructor throw.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' An explicit port is used as given; without one, Uri fills in the scheme's default
            ' port (80 for http, 443 for https).
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.5420"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:http://webservice.advise.adv.br/integracaoPublicacao.php")>  _
    Partial Public Class publicacao
        
        ''' <summary>
        ''' Each private field backs the same-named public property with no extra logic.
        ''' SoapTypeAttribute places the type in the service's namespace so the SOAP-encoded
        ''' response maps onto these members.
        ''' </summary>
        Private anoPublicacaoField As Integer
        
        Private codPublicacaoField As Integer
        
        Private edicaoDiarioField As Integer
        
        Private descricaoDiarioField As String
        
        Private paginaInicialField As Integer
        
        Private paginaFinalField As Integer
        
        Private dataPublicacaoField As String
        
        Private dataDivulgacaoField As String
        
        Private dataCadastroField As String
        
        Private numeroProcessoField As String
        
        Private cidadePublicacaoField As String
        
        Private orgaoDescricaoField As String
        
        Private varaDescricaoField As String
        
        Private despachoPublicacaoField As String
        
        Private processoPublicacaoField As String
        
        ''' <summary>
        ''' Although some of these fields read like flags or codes, the class stores whatever
        ''' integer the response carries and checks no range.
        ''' </summary>
        Private publicacaoCorrigidaField As Integer
        
        Private codVinculoField As Integer
        
        Private nomeVinculoField As String
        
        ''' <summary>
        ''' Its property is spelled OABNumero with capitals, like OABEstado below, while the fields
        ''' start lower-case.
        ''' </summary>
        Private oABNumeroField As Integer
        
        Private oABEstadoField As String
        
        Private codIntegracaoField As String
        
        ''' <summary>
        ''' Kept as a plain Integer like the intExportada request parameter; this class gives it no
        ''' meaning.
        ''' </summary>
        Private publicacaoExportadaField As Integer
        
        Private codGrupoField As Integer
        
        '''<remarks/>
        Public Property anoPublicacao() As Integer
            Get
                Return Me.anoPublicacaoField
            End Get
            Set
                Me.anoPublicacaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property codPublicacao() As Integer
            Get
                Return Me.codPublicacaoField
            End Get
            Set
                Me.codPublicacaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property edicaoDiario() As Integer
            Get
                Return Me.edicaoDiarioField
            End Get
            Set
                Me.edicaoDiarioField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property descricaoDiario() As String
            Get
                Return Me.descricaoDiarioField
            End Get
            Set
                Me.descricaoDiarioField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paginaInicial() As Integer
            Get
                Return Me.paginaInicialField
            End Get
            Set
                Me.paginaInicialField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paginaFinal() As Integer
            Get
                Return Me.paginaFinalField
            End Get
            Set
                Me.paginaFinalField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dataPublicacao() As String
            Get
                Return Me.dataPublicacaoField
            End Get
            Set
                Me.dataPublicacaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dataDivulgacao() As String
            Get
                Return Me.dataDivulgacaoField
            End Get
            Set
                Me.dataDivulgacaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dataCadastro() As String
            Get
                Return Me.dataCadastroField
            End Get
            Set
                Me.dataCadastroField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property numeroProcesso() As String
            Get
                Return Me.numeroProcessoField
            End Get
            Set
                Me.numeroProcessoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property cidadePublicacao() As String
            Get
                Return Me.cidadePublicacaoField
            End Get
            Set
                Me.cidadePublicacaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property orgaoDescricao() As String
            Get
                Return Me.orgaoDescricaoField
            End Get
            Set
                Me.orgaoDescricaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property varaDescricao() As String
            Get
                Return Me.varaDescricaoField
            End Get
            Set
                Me.varaDescricaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property despachoPublicacao() As String
            Get
                Return Me.despachoPublicacaoField
            End Get
            Set
                Me.despachoPublicacaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property processoPublicacao() As String
            Get
                Return Me.processoPublicacaoField
            End Get
            Set
                Me.processoPublicacaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property publicacaoCorrigida() As Integer
            Get
                Return Me.publicacaoCorrigidaField
            End Get
            Set
                Me.publicacaoCorrigidaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property codVinculo() As Integer
            Get
                Return Me.codVinculoField
            End Get
            Set
                Me.codVinculoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property nomeVinculo() As String
            Get
                Return Me.nomeVinculoField
            End Get
            Set
                Me.nomeVinculoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OABNumero() As Integer
            Get
                Return Me.oABNumeroField
            End Get
            Set
                Me.oABNumeroField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OABEstado() As String
            Get
                Return Me.oABEstadoField
            End Get
            Set
                Me.oABEstadoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property codIntegracao() As String
            Get
                Return Me.codIntegracaoField
            End Get
            Set
                Me.codIntegracaoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property publicacaoExportada() As Integer
            Get
                Return Me.publicacaoExportadaField
            End Get
            Set
                Me.publicacaoExportadaField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property codGrupo() As Integer
            Get
                Return Me.codGrupoField
            End Get
            Set
                Me.codGrupoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getPublicacoesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw Results array passed in from InvokeCompletedEventArgs; only element 0 is
        ''' ever read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, such as the proxy's completion handler, builds
        ''' these objects; error, cancellation and userState are kept by the base class.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As publicacao()
            Get
                ' Throws instead of returning data when the call failed or was cancelled, so
                ' handlers should check Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Element 0 is the record array decoded from the response's "return" element.
                Return CType(Me.results(0),publicacao())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getPublicacoesDescricaoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same role as in getPublicacoesCompletedEventArgs: the raw results from the base async
        ''' machinery.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Passes the status arguments to AsyncCompletedEventArgs and keeps only the results array
        ''' locally.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As publicacao()
            Get
                ' The same failure and cancellation check as the other args types runs before the
                ' array is touched.
                Me.RaiseExceptionIfNecessary
                ' Casts element 0 to the record array returned by getPublicacoesDescricao.
                Return CType(Me.results(0),publicacao())
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class setPublicacoesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Stores the raw results for the setPublicacoes operation, whose first element holds the
        ''' boxed Integer.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built only by OnsetPublicacoesOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws on a failed or cancelled call rather than returning a default 0.
                Me.RaiseExceptionIfNecessary
                ' Unboxes element 0 to the Integer answer from setPublicacoes.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub getPublicacoesCompletedEventHandler(ByVal sender As Object, ByVal e As getPublicacoesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub getPublicacoesDescricaoCompletedEventHandler(ByVal sender As Object, ByVal e As getPublicacoesDescricaoCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.5420")>  _
    Public Delegate Sub setPublicacoesCompletedEventHandler(ByVal sender As Object, ByVal e As setPublicacoesCompletedEventArgs)
    
End Namespace
