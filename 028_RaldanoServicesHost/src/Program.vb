Imports System.Configuration
Imports System.Threading

''' <summary>
''' Starts the business services of both lines on the connection strings and base address of
''' App.config and serves them until Enter or Ctrl+C.
''' </summary>
Module Program

    Sub Main()
        Dim Hosts = Services.Open(ConfigurationManager.AppSettings("BaseAddress"),
                                  ConfigurationManager.ConnectionStrings("BayanEntities").ConnectionString,
                                  ConfigurationManager.ConnectionStrings("DaltedexEntities").ConnectionString)

        For Each Host In Hosts
            For Each Endpoint In Host.Description.Endpoints
                Console.WriteLine(Endpoint.Contract.ContractType.FullName & " listens on " & Endpoint.Address.Uri.ToString())
            Next
        Next
        Console.WriteLine("Press Enter or Ctrl+C to stop.")

        ' Without a console to read from, serve until the process is stopped.
        If Console.ReadLine() Is Nothing Then Thread.Sleep(Timeout.Infinite)

        For Each Host In Hosts
            Host.Close()
        Next
    End Sub

End Module
