' Stand-in for the document service, which cannot be had here (see DocumentService.vb). Started as
'   mono DocumentService.exe <port> <folder> <username> <password>
Imports System.Threading

Module Program

    Sub Main(args As String())
        Dim service As New DocumentService(Integer.Parse(args(0)), args(1), args(2), args(3))
        service.Start()
        Console.WriteLine("Document service stand-in at http://localhost:" & args(0) & "/DocumentAPI.svc/Legacy")
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
