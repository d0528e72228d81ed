Imports System.IO

' Does the legacy host's part for 016: creates the COM classes by their ProgIds, queues queries for the
' basic and the standard business-register service, sends them and prints the answers. The services
' are the stand-in (stubs/AresServices), started here on the port the library's settings name.
Module Program

    Function Main(args As String()) As Integer
        Dim server = AresServices.AresServer.Start(8089, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "subjekty.xml"))

        Dim basic = CreateObject("Syvafen.Fenix.Ares.AresBasic")
        basic.DotazNastaveni(10, "obec@example.cz", 30)
        basic.PomocneID = 1
        Console.WriteLine("PridejDotazDoSeznamu 00012345: " & basic.PridejDotazDoSeznamu("00012345").Popis)
        basic.PomocneID = 2
        Console.WriteLine("PridejDotazDoSeznamu 11111111: " & basic.PridejDotazDoSeznamu("11111111").Popis)
        Console.WriteLine(basic.AresDotazyToString())
        Console.WriteLine("AresOdpovedetNaDotazy: " & basic.AresOdpovedetNaDotazy().Popis)
        Console.WriteLine(basic.AresOdpovediToString())

        Dim standard = CreateObject("Syvafen.Fenix.Ares.AresStandard")
        standard.DotazNastaveni(10, "obec@example.cz", 30)
        standard.PomocneID = 1
        Console.WriteLine("PridejDotazDoSeznamu Stavby: " & standard.PridejDotazDoSeznamu("", "Stavby", "", False).Popis)
        Console.WriteLine("AresOdpovedetNaDotazy: " & standard.AresOdpovedetNaDotazy().Popis)
        Console.WriteLine(standard.AresOdpovediToString())
        Console.WriteLine("DejSeznamKoduRegistruAres: " & String.Join(", ", CType(standard.DejSeznamKoduRegistruAres(), String())))

        Dim proxy = CreateObject("Syvafen.Fenix.Ares.Proxy")
        proxy.NastavParametryProxy("http://127.0.0.1:3128", "uzivatel", "heslo", "")
        Console.WriteLine(String.Join(Environment.NewLine, CType(proxy.DejBypassURLList(), String())))

        Dim web = CreateObject("Syvafen.Fenix.Ares.FileFromWeb")
        Dim err As String = ""
        Console.WriteLine("FileFromWeb " & web.VersionDll & ": " & web.DownloadFile("http://127.0.0.1:8089/ares/neni", Path.Combine(Path.GetTempPath(), "ares.xml"), err) & " " & err)
        server.Close()
        Return 0
    End Function
End Module
