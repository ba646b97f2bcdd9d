Imports Xunit
Public Class DebugTmp
    Implements IClassFixture(Of ServicesFixture)
    Private ReadOnly _services As ServicesFixture
    Public Sub New(Services As ServicesFixture)
        _services = Services
    End Sub
    <Fact>
    Public Sub Raw()
        System.IO.File.WriteAllText("/tmp/svc/dbg0.txt", "ambient=" & (System.Transactions.Transaction.Current IsNot Nothing) & " thread=" & Threading.Thread.CurrentThread.ManagedThreadId)
        Using Context As New Raldano.Bayan.EntityFramework.BayanEntities(_services.BayanConnStr)
            Context.Properties.Add(New Raldano.Bayan.Entities.Property With {.ClusterCode = "C9", .PropertyCode = "P9", .PropertyName = "Head office"})
            Dim n = Context.SaveChanges()
            System.IO.File.WriteAllText("/tmp/svc/dbg.txt", _services.BayanConnStr & " saved=" & n)
        End Using
        Using Context As New Raldano.Bayan.EntityFramework.BayanEntities(_services.BayanConnStr)
            System.IO.File.AppendAllText("/tmp/svc/dbg.txt", " count=" & Context.Properties.Count() & " conn=" & Context.Database.Connection.ConnectionString)
        End Using
        Dim wc As New System.Net.WebClient()
        wc.Headers.Add("Content-Type", "text/xml; charset=utf-8")
        wc.Headers.Add("SOAPAction", """http://tempuri.org/IST/GetProperty""")
        Dim r = wc.UploadString(ServicesFixture.BaseAddress & "Bayan/ST", "<s:Envelope xmlns:s=""http://schemas.xmlsoap.org/soap/envelope/""><s:Body><GetProperty xmlns=""http://tempuri.org/""><ClusterCode>C9</ClusterCode><PropertyCode>P9</PropertyCode></GetProperty></s:Body></s:Envelope>")
        System.IO.File.WriteAllText("/tmp/svc/raw.xml", r)
    End Sub
End Class
