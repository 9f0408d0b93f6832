' Client proxy for a SOAP service with one operation, which checks a customer code and company
' name and returns the reply as a DataTable. The interface declares the contract in blocking and
' Task-based forms. The client class inherits the framework's ClientBase, which builds the channel
' from configuration or from a binding and address given in code, and forwards each call to that
' channel.
Imports System.CodeDom.Compiler
Imports System.ServiceModel


Namespace StoryPlannerTools
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    <System.ServiceModel.ServiceContractAttribute(ConfigurationName:="StoryPlannerTools.RegisterPurchaseSoap")>  _
    Public Interface RegisterPurchaseSoap
        
        ''' <summary>
        ''' The XmlSerializer format governs how the request and the returned DataTable are
        ''' serialized for this blocking form.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IsUserCodeDefined", ReplyAction:="*")>  _
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
        Function IsUserCodeDefined(ByVal pstrCustCode As String, ByVal pstrCompName As String) As System.Data.DataTable
        
        ''' <summary>
        ''' Carries the same Action as the blocking form, so both forms send the same SOAP request.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IsUserCodeDefined", ReplyAction:="*")>  _
        Function IsUserCodeDefinedAsync(ByVal pstrCustCode As String, ByVal pstrCompName As String) As System.Threading.Tasks.Task(Of System.Data.DataTable)
    End Interface
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Partial Public Class RegisterPurchaseSoapClient
        Inherits System.ServiceModel.ClientBase(Of StoryPlannerToolsAddin_2015.StoryPlannerTools.RegisterPurchaseSoap)
        Implements StoryPlannerToolsAddin_2015.StoryPlannerTools.RegisterPurchaseSoap
        
        ''' <summary>
        ''' Takes the endpoint configured for this contract's configuration name.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the named endpoint's binding but sends to the given address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file, since both binding and address come from code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        Public Function IsUserCodeDefined(ByVal pstrCustCode As String, ByVal pstrCompName As String) As System.Data.DataTable Implements StoryPlannerToolsAddin_2015.StoryPlannerTools.RegisterPurchaseSoap.IsUserCodeDefined
            ' A SOAP fault or transport failure is raised here as an exception, not returned as a
            ' table.
            Return MyBase.Channel.IsUserCodeDefined(pstrCustCode, pstrCompName)
        End Function
        
        Public Function IsUserCodeDefinedAsync(ByVal pstrCustCode As String, ByVal pstrCompName As String) As System.Threading.Tasks.Task(Of System.Data.DataTable) Implements StoryPlannerToolsAddin_2015.StoryPlannerTools.RegisterPurchaseSoap.IsUserCodeDefinedAsync
            ' Hands back the channel's task unchanged, so failures surface when it is awaited.
            Return MyBase.Channel.IsUserCodeDefinedAsync(pstrCustCode, pstrCompName)
        End Function
    End Class
End Namespace
