Imports System.IO
Imports System.ServiceModel

''' <summary>
''' The host's services of both lines, opened once in this process on new SQLite database files.
''' </summary>
Public Class ServicesFixture
    Implements IDisposable

    Public Const BaseAddress As String = "http://localhost:18028/"

    Public ReadOnly BayanConnStr As String = NewConnectionString("BayanModel")
    Public ReadOnly DaltedexConnStr As String = NewConnectionString("DaltedexModel")
    Public ReadOnly Hosts As List(Of ServiceHost)

    Public Sub New()
        Hosts = Services.Open(BaseAddress, BayanConnStr, DaltedexConnStr)
    End Sub

    ''' <summary>
    ''' A client channel of the contract on the service at BaseAddress + Path.
    ''' </summary>
    Public Function Channel(Of TContract)(Path As String) As TContract
        Dim Factory As New ChannelFactory(Of TContract)(New BasicHttpBinding(), BaseAddress & Path)
        EntitySerializerBehavior.Apply(Factory.Endpoint)
        Return Factory.CreateChannel()
    End Function

    Private Shared Function NewConnectionString(Model As String) As String
        Dim DataFile As String = Path.Combine(Path.GetTempPath(), "raldano-host-" & Guid.NewGuid().ToString("N") & ".db")
        Return "metadata=res://*/" & Model & ".csdl|res://*/" & Model & ".ssdl|res://*/" & Model & ".msl;" &
               "provider=System.Data.SQLite.EF6;provider connection string='data source=" & DataFile & "'"
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Host In Hosts
            Host.Close()
        Next
    End Sub

End Class
