' Calls the getUserFeedBroadcasts operation of the RadioReference SOAP service and carries the
' data it sends and receives. A caller fills an authInfo with a username and password and passes
' it to RRWebService, whose base class serializes it as an rpc/encoded SOAP request, posts it to
' Url and deserializes the reply into an array of userFeedBroadcast. The synchronous call blocks
' and returns that array. The asynchronous overloads return at once and later raise
' getUserFeedBroadcastsCompleted through a cached callback delegate. The endpoint is fixed when
' each client is constructed, from an appSettings value that is read only once for the whole
' process.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.radioreference.api
    
    ''' <summary>
    ''' SOAP client of the RadioReference soap2 service (rpc/encoded). Only the call the auto-configure
    ''' dialog makes is here. The address comes from the appSettings key RRWebServiceUrl of the
    ''' program's .config file when that key is present, otherwise it is the public service address.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.18408"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="RRWebServiceBinding", [Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class RRWebService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback handed to every InvokeAsync call. It is created on the first
        ''' asynchronous request and then reused, so repeated calls on one client do not allocate a
        ''' new delegate each time.
        ''' </summary>
        Private getUserFeedBroadcastsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Read once, before the first client is built: on Mono, building a web service client can switch
        ''' the configuration system to System.Web's, after which a hosted assembly's own .config file
        ''' (a test run's) is no longer read.
        ''' </summary>
        Private Shared ReadOnly urlSetting As String = System.Configuration.ConfigurationSettings.AppSettings("RRWebServiceUrl")
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Only an absent key falls back to the default address. A key that is present always
            ' wins, whatever text it holds, because no other check is made on the value.
            If (Not (urlSetting) Is Nothing) Then
                ' Url is a public property of the base protocol class, so a caller can still point
                ' a single instance elsewhere after construction.
                Me.Url = urlSetting
            Else
                ' Default endpoint, used when the config file has no RRWebServiceUrl entry.
                Me.Url = "http://api.radioreference.com/soap2/index.php"
            End If
        End Sub
        
        '''<remarks/>
        Public Event getUserFeedBroadcastsCompleted As getUserFeedBroadcastsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("http://api.radioreference.com/soap2#getUserFeedBroadcasts", RequestNamespace:="http://api.radioreference.com/soap2", ResponseNamespace:="http://api.radioreference.com/soap2")>  _
        Public Function getUserFeedBroadcasts(ByVal authInfo As authInfo) As <System.Xml.Serialization.SoapElementAttribute("return")> userFeedBroadcast()
            ' The operation name and the argument array must match the SoapRpcMethod attribute and
            ' the parameter list in count and order. A SOAP fault from the server surfaces here as
            ' a SoapException, and a transport failure as a WebException, instead of a return
            ' value.
            Dim results() As Object = Me.Invoke("getUserFeedBroadcasts", New Object() {authInfo})
            ' The operation has no ByRef parameters, so the deserialized return element is the
            ' only entry in results. Index 0 is therefore the userFeedBroadcast array.
            Return CType(results(0),userFeedBroadcast())
        End Function
        
        '''<remarks/>
        Public Overloads Sub getUserFeedBroadcastsAsync(ByVal authInfo As authInfo)
            ' Passing Nothing as the user state means the completion event cannot tell this call
            ' apart from others started the same way.
            Me.getUserFeedBroadcastsAsync(authInfo, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getUserFeedBroadcastsAsync(ByVal authInfo As authInfo, ByVal userState As Object)
            ' The delegate is made lazily here rather than in the constructor, so clients that
            ' only use the synchronous call never create it.
            If (Me.getUserFeedBroadcastsOperationCompleted Is Nothing) Then
                Me.getUserFeedBroadcastsOperationCompleted = AddressOf Me.OngetUserFeedBroadcastsOperationCompleted
            End If
            ' Returns before the request completes. The base class posts the callback through the
            ' synchronization context captured at this call, so a call started on a UI thread has
            ' its completed event raised on that thread.
            Me.InvokeAsync("getUserFeedBroadcasts", New Object() {authInfo}, Me.getUserFeedBroadcastsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished asynchronous call. This includes calls that failed or were
        ''' cancelled, and arg is always the InvokeCompletedEventArgs built by the base class.
        ''' </summary>
        Private Sub OngetUserFeedBroadcastsOperationCompleted(ByVal arg As Object)
            ' getUserFeedBroadcastsCompletedEvent is the hidden backing field Visual Basic creates
            ' for the event. With no handler attached, the result and any error are discarded
            ' without notice.
            If (Not (Me.getUserFeedBroadcastsCompletedEvent) Is Nothing) Then
                ' The cast cannot fail for callbacks that come from InvokeAsync, because the base
                ' class only delivers InvokeCompletedEventArgs to this delegate.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array goes to the event args together with Error, Cancelled
                ' and UserState. Handlers must check Error and Cancelled before reading the
                ' result, since Results carries no usable value when the call failed.
                RaiseEvent getUserFeedBroadcastsCompleted(Me, New getUserFeedBroadcastsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class authInfo
        
        ''' <summary>
        ''' Serialized into the request exactly as set, with no trimming or validation. A Nothing
        ''' value is sent as an empty or omitted element according to the SOAP encoding rules.
        ''' </summary>
        Private usernameField As String
        
        ''' <summary>
        ''' Held and transmitted as plain text. The SOAP body carries it unencrypted unless Url uses
        ''' HTTPS.
        ''' </summary>
        Private passwordField As String
        
        '''<remarks/>
        Public Property username() As String
            Get
                ' Simple pass-through accessor, needed so the XML serializer can read the field.
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                ' No checks on the value, so whatever the caller stores is what the service
                ' receives.
                Me.passwordField = Value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class tag
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class freq
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class searchFreqResult
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class County
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class State
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class Metro
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class CountryInfo
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class StateInfo
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class CountyInfo
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class AgencyInfo
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class ZipInfo
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class fccCallsignDetails
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class fccRadioServiceCode
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class proxCallsignResult
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class TrsListDef
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class UserInfo
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.18408"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://api.radioreference.com/soap2")>  _
    Partial Public Class userFeedBroadcast
        
        ''' <summary>
        ''' Each userFeedBroadcast element in the reply sets these fields through the property
        ''' setters during deserialization. A member missing from the response keeps its default
        ''' value, 0 for the Integer fields and Nothing for the String fields.
        ''' </summary>
        Private feedIdField As Integer
        
        Private descrField As String
        
        Private hostnameField As String
        
        ''' <summary>
        ''' Stored exactly as received, with no range check. A value outside the valid TCP port
        ''' range, or the default 0, reaches callers unchanged.
        ''' </summary>
        Private portField As Integer
        
        ''' <summary>
        ''' Kept exactly as the service sends it. Any leading slash or other formatting is whatever
        ''' the server chose.
        ''' </summary>
        Private mountField As String
        
        ''' <summary>
        ''' Returned by the service in the reply and held here as a plain string. Anyone with access
        ''' to the deserialized object can read it.
        ''' </summary>
        Private passwordField As String
        
        '''<remarks/>
        Public Property feedId() As Integer
            Get
                ' The numeric identifier of the broadcast as the service assigned it. Nothing in
                ' this class checks that it is unique across the returned array.
                Return Me.feedIdField
            End Get
            Set
                Me.feedIdField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property descr() As String
            Get
                Return Me.descrField
            End Get
            Set
                Me.descrField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property hostname() As String
            Get
                ' Returned unchanged, so callers receive the text the server sent, including any
                ' case or whitespace it contains.
                Return Me.hostnameField
            End Get
            Set
                Me.hostnameField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property port() As Integer
            Get
                ' Read directly with no conversion, so a reply that omitted the element yields 0
                ' here.
                Return Me.portField
            End Get
            Set
                Me.portField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mount() As String
            Get
                Return Me.mountField
            End Get
            Set
                Me.mountField = Value
            End Set
        End Property
        
        '''<remarks/>
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                ' Only the serializer or a caller sets this property. Nothing in the class derives
                ' or clears it after the reply is read.
                Me.passwordField = Value
            End Set
        End Property
    End Class
End Namespace
