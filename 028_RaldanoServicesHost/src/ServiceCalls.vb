Imports System.Collections.ObjectModel
Imports System.Data.Entity
Imports System.Reflection
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.ServiceModel.Description
Imports System.ServiceModel.Dispatcher

''' <summary>
''' Serves each call on a service of its own, as a WCF host does with a service type: a new instance
''' of the service class on the configured connection string (so a new context), whose context is
''' disposed once the answer has gone. Once the operation has returned, its context stops loading
''' lazily, so the answer carries what the operation returns and what it loaded, not every record
''' reachable from it. A refusal is written to the console.
''' </summary>
Public Class ServiceCallBehavior
    Implements IServiceBehavior, IInstanceProvider, ICallContextInitializer, IErrorHandler

    Private ReadOnly _serviceType As Type
    Private ReadOnly _connStr As String

    Public Sub New(ServiceType As Type, ConnStr As String)
        _serviceType = ServiceType
        _connStr = ConnStr
    End Sub

    Public Sub ApplyDispatchBehavior(description As ServiceDescription, serviceHostBase As ServiceHostBase) Implements IServiceBehavior.ApplyDispatchBehavior
        For Each Dispatcher As ChannelDispatcher In serviceHostBase.ChannelDispatchers
            Dispatcher.ErrorHandlers.Add(Me)
            For Each Endpoint In Dispatcher.Endpoints
                Endpoint.DispatchRuntime.InstanceProvider = Me
                For Each Operation In Endpoint.DispatchRuntime.Operations
                    Operation.ReleaseInstanceAfterCall = True
                    Operation.CallContextInitializers.Add(Me)
                Next
            Next
        Next
    End Sub

    Public Sub AddBindingParameters(description As ServiceDescription, serviceHostBase As ServiceHostBase, endpoints As Collection(Of ServiceEndpoint), bindingParameters As BindingParameterCollection) Implements IServiceBehavior.AddBindingParameters
    End Sub

    Public Sub Validate(description As ServiceDescription, serviceHostBase As ServiceHostBase) Implements IServiceBehavior.Validate
    End Sub

    ''' <summary>
    ''' The DataContext that the business classes (BusinessManagerBase of each line) work through.
    ''' </summary>
    Private Shared Function Context(Service As Object) As DbContext
        Return DirectCast(Service.GetType().GetField("DataContext", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Service), DbContext)
    End Function

    Public Function GetInstance(instanceContext As InstanceContext) As Object Implements IInstanceProvider.GetInstance
        Return Activator.CreateInstance(_serviceType, _connStr)
    End Function

    Public Function GetInstance(instanceContext As InstanceContext, message As Message) As Object Implements IInstanceProvider.GetInstance
        Return GetInstance(instanceContext)
    End Function

    Public Sub ReleaseInstance(instanceContext As InstanceContext, instance As Object) Implements IInstanceProvider.ReleaseInstance
        Context(instance).Dispose()
    End Sub

    Public Function BeforeInvoke(instanceContext As InstanceContext, channel As IClientChannel, message As Message) As Object Implements ICallContextInitializer.BeforeInvoke
        Return instanceContext
    End Function

    Public Sub AfterInvoke(correlationState As Object) Implements ICallContextInitializer.AfterInvoke
        Context(DirectCast(correlationState, InstanceContext).GetServiceInstance()).Configuration.LazyLoadingEnabled = False
    End Sub

    Public Function HandleError([error] As Exception) As Boolean Implements IErrorHandler.HandleError
        ' Mono hands the handlers the TargetInvocationException around the operation's own exception.
        Dim Refusal As Exception = If(TypeOf [error] Is TargetInvocationException AndAlso [error].InnerException IsNot Nothing, [error].InnerException, [error])
        Console.WriteLine(Date.Now.ToString("s") & " " & _serviceType.FullName & ": " & Refusal.ToString())
        Return False
    End Function

    Public Sub ProvideFault([error] As Exception, version As MessageVersion, ByRef fault As Message) Implements IErrorHandler.ProvideFault
    End Sub

End Class
