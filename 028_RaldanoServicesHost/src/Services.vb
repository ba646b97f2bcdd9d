Imports System.ServiceModel
Imports System.Transactions
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Daltedex.EntityFramework

''' <summary>
''' The business services of both lines as WCF services (basicHttpBinding).
''' </summary>
Public Module Services

    ''' <summary>
    ''' Opens the HR, PR, TK and ST services of each line on BaseAddress & "&lt;Line&gt;/&lt;Service&gt;"
    ''' (BaseAddress ends with "/"); each call is served by a new service on its line's connection string.
    ''' A database that doesn't exist yet gets its model's schema first.
    ''' </summary>
    Public Function Open(BaseAddress As String, BayanConnStr As String, DaltedexConnStr As String) As List(Of ServiceHost)
        Using Context As New BayanEntities(BayanConnStr)
            Context.Clusters.Any()
        End Using
        Using Context As New DaltedexEntities(DaltedexConnStr)
            Context.Clusters.Any()
        End Using

        Dim Hosts As New List(Of ServiceHost) From {
            Host(GetType(Bayan.Business.HR.HR), BayanConnStr, GetType(Bayan.Interfaces.HR.IHR), BaseAddress & "Bayan/HR"),
            Host(GetType(Bayan.Business.PR.PR), BayanConnStr, GetType(Bayan.Interfaces.PR.IPR), BaseAddress & "Bayan/PR"),
            Host(GetType(Bayan.Business.TK.TK), BayanConnStr, GetType(Bayan.Interfaces.TK.ITK), BaseAddress & "Bayan/TK"),
            Host(GetType(Bayan.Business.ST.ST), BayanConnStr, GetType(Bayan.Interfaces.ST.IST), BaseAddress & "Bayan/ST"),
            Host(GetType(Daltedex.Business.HR.HR), DaltedexConnStr, GetType(Daltedex.Interfaces.HR.IHR), BaseAddress & "Daltedex/HR"),
            Host(GetType(Daltedex.Business.PR.PR), DaltedexConnStr, GetType(Daltedex.Interfaces.PR.IPR), BaseAddress & "Daltedex/PR"),
            Host(GetType(Daltedex.Business.TK.TK), DaltedexConnStr, GetType(Daltedex.Interfaces.TK.ITK), BaseAddress & "Daltedex/TK"),
            Host(GetType(Daltedex.Business.ST.ST), DaltedexConnStr, GetType(Daltedex.Interfaces.ST.IST), BaseAddress & "Daltedex/ST")}

        For Each Opening In Hosts
            Opening.Open()
        Next
        ' Mono's ServiceHost.Open leaves an ambient transaction on this thread that nothing completes;
        ' database work done here afterwards would join it and never be committed.
        Transaction.Current = Nothing
        Return Hosts
    End Function

    Private Function Host(Service As Type, ConnStr As String, Contract As Type, Address As String) As ServiceHost
        Dim Result As New ServiceHost(Service, New Uri(Address))
        ' Each call is served by an instance of its own (ServiceCallBehavior), and a refusal reaches
        ' the client with its exception's type and message.
        Dim Behavior = Result.Description.Behaviors.Find(Of ServiceBehaviorAttribute)()
        Behavior.InstanceContextMode = InstanceContextMode.PerCall
        Behavior.IncludeExceptionDetailInFaults = True
        Result.Description.Behaviors.Add(New ServiceCallBehavior(Service, ConnStr))
        EntitySerializerBehavior.Apply(Result.AddServiceEndpoint(Contract, New BasicHttpBinding(), ""))
        Return Result
    End Function

End Module
