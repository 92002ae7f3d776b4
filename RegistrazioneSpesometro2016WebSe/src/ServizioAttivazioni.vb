' The SOAP client of the licence service (web reference WebServiceServizioAttivazioni) and the
' EventArgs classes that the delegates in Riferimento.vb name. The service description is not in
' the repository: the client carries only the method the licence checks call (Licenza.vb), and the
' Result types of the other operations are not known beyond what their names say.

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="ServizioAttivazioniSoap", [Namespace]:="http://tempuri.org/")>  _
Partial Public Class ServizioAttivazioni
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' The service address is the setting Costanti\IndirizzoServizioAttivazioni.
    ''' </summary>
    Public Sub New()
        MyBase.New
        ' The address is read from the setting each time a client is built, and Licenza builds a
        ' new client for every check, so a changed setting applies to the next check; when the
        ' setting is absent the built-in default is used.
        Me.Url = GetSetting("Spesometro2016", "Costanti", "IndirizzoServizioAttivazioni", "http://localhost:8716/ServizioAttivazioni.asmx")
    End Sub
    
    ''' <summary>
    ''' The SOAP action and namespaces have to match the operation the service declares; if they
    ''' don't, the call fails, and Licenza turns that failure into the demo answer.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerificaLicenza", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function VerificaLicenza(ByVal GUIDCliente As String, ByVal Multiaziendale As Boolean) As Boolean
        ' Invoke sends the two arguments, in this order, as the parts of the wrapped request and
        ' blocks until the reply arrives; network errors and SOAP faults surface here as
        ' exceptions.
        Dim results() As Object = Me.Invoke("VerificaLicenza", New Object() {GUIDCliente, Multiaziendale})
        ' The deserialized return value is the first element of results, so index 0 is the
        ' service's answer.
        Return CType(results(0),Boolean)
    End Function
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class AttivaLicenzaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Filled once by the constructor with the completed call's return values; each Result property
    ''' reads only its first element.
    ''' </summary>
    Private results() As Object
    
    ''' <summary>
    ''' Friend, so only code in this assembly builds it, passing the outcome of the finished call.
    ''' </summary>
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As Boolean
        Get
            ' This throws when the call was cancelled or ended with an error, so Result yields a
            ' value only after a successful completion, when results holds the reply.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class CodiceAttivazioneCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As String
        Get
            Me.RaiseExceptionIfNecessary
            ' CType of Nothing to String gives Nothing, so an empty reply reads as Nothing rather
            ' than throwing.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DisattivazioneLicenzaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' Like the other Boolean results, a Nothing in results(0) converts to False.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class PubblicaGUIDClienteCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' Reads the same way as the other Boolean results: index 0, converted with CType.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class

<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class VerificaLicenzaCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As Boolean
        Get
            Me.RaiseExceptionIfNecessary
            ' The same shape the synchronous VerificaLicenza returns; for example, a reply of True
            ' gives True, and a Nothing element gives False.
            Return CType(Me.results(0),Boolean)
        End Get
    End Property
End Class
