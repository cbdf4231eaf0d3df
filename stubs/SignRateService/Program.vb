' STAND-IN: the console program that runs the SignRate web service stand-in (SignRateStandIn.vb).
'   mono SignRateService.exe [address] [database file]
' The address defaults to the endpoint of SignRate.exe.config, the database file to
' SignRateService.db beside the program; a missing database is made from the seed data.
Imports System.IO
Imports System.Xml

Public Module Program

    Public Sub Main(ByVal args() As String)
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim address As String = If(args.Length > 0, args(0), ConfiguredAddress(Path.Combine(folder, "SignRate.exe.config")))
        Dim database As String = If(args.Length > 1, args(1), Path.Combine(folder, "SignRateService.db"))
        Dim host As ServiceModel.ServiceHost = SignRateStandIn.Start(address, database)
        Console.WriteLine("SignRate service stand-in listening on {0} (store {1}). Stop it with Ctrl+C.", address, database)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>The address of the client endpoint that the program reads.</summary>
    Public Function ConfiguredAddress(ByVal configFile As String) As String
        Dim config As New XmlDocument
        config.Load(configFile)
        Return config.SelectSingleNode("/configuration/system.serviceModel/client/endpoint/@address").Value
    End Function
End Module
