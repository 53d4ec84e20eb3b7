' Client proxy for a SOAP service whose one operation, GetWANIP, returns a string, offered in
' blocking and task-based forms. PublicWSClient derives from ClientBase over the IPublicWS
' contract and forwards each call to the base Channel. The constructor chosen decides where
' binding and address come from: a configuration endpoint, optionally with an overridden address,
' or an explicit binding and address.
Option Strict On
Option Explicit On


Namespace IxlezaWSPublic
    
    ''' <summary>
    ''' Configuration files must name this contract IxlezaWSPublic.IPublicWS in their endpoint
    ''' element, or the client cannot find its endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="IxlezaWSPublic.IPublicWS")>  _
    Public Interface IPublicWS
        
        ''' <summary>
        ''' The Action and ReplyAction URIs must match the service's SOAP action headers exactly, or
        ''' requests will not be dispatched.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IPublicWS/GetWANIP", ReplyAction:="http://tempuri.org/IPublicWS/GetWANIPResponse")>  _
        Function GetWANIP() As String
        
        ''' <summary>
        ''' This repeats the Action of the blocking method, so WCF treats this Task-returning method
        ''' as the same operation, not a second one.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IPublicWS/GetWANIP", ReplyAction:="http://tempuri.org/IPublicWS/GetWANIPResponse")>  _
        Function GetWANIPAsync() As System.Threading.Tasks.Task(Of String)
    End Interface
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class PublicWSClient
        Inherits System.ServiceModel.ClientBase(Of IXLEZA._7.VirtualPrinterMulti.IxlezaWSPublic.IPublicWS)
        Implements IXLEZA._7.VirtualPrinterMulti.IxlezaWSPublic.IPublicWS
        
        ''' <summary>
        ''' Reads the endpoint for this contract from the application configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' The binding comes from the named configuration endpoint, but its address is replaced by
        ''' the given one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration entries at all.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function GetWANIP() As String Implements IXLEZA._7.VirtualPrinterMulti.IxlezaWSPublic.IPublicWS.GetWANIP
            Return MyBase.Channel.GetWANIP
        End Function
        
        ''' <summary>
        ''' Returns the channel's task without awaiting it, so errors appear only when the caller
        ''' awaits.
        ''' </summary>
        Public Function GetWANIPAsync() As System.Threading.Tasks.Task(Of String) Implements IXLEZA._7.VirtualPrinterMulti.IxlezaWSPublic.IPublicWS.GetWANIPAsync
            Return MyBase.Channel.GetWANIPAsync
        End Function
    End Class
End Namespace
