Imports System.IO
Imports System.Net
Imports Syvafen.Fenix.Ares
Imports Xunit

' The register services answer from the stand-in (stubs/AresServices) on the port the settings name.
Public Class AresServiceFixture
    Implements IDisposable
    ''' <summary>
    ''' Created once for the whole AresTests class through IClassFixture, so every test shares one
    ''' listener, which reads its answers from subjekty.xml in the test output folder.
    ''' </summary>
    Public ReadOnly Listener As HttpListener = AresServices.AresServer.Start(8089, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "subjekty.xml"))
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the listener frees the port again when the class's tests are done.
        Listener.Close()
    End Sub
End Class

Public Class AresTests
    Implements IClassFixture(Of AresServiceFixture)

    ''' <summary>
    ''' The fixture parameter is not used; taking it is what makes xUnit create and start the
    ''' listener before the first test.
    ''' </summary>
    Public Sub New(fixture As AresServiceFixture)
    End Sub

    <Fact>
    Public Sub AresBasic_answers_each_ico_query_by_its_id()
        Dim ares As New AresBasic(1, 10, "obec@example.cz", 30)
        Assert.Equal(Result.ENavratKod.OK, ares.PridejDotazDoSeznamu("27074358").ID)
        ' The second query is queued under id 2, so the answers can be read back per query, 1 for
        ' the known number and 2 for the unknown one.
        ares.PomocneID = 2
        Assert.Equal(Result.ENavratKod.OK, ares.PridejDotazDoSeznamu("99999999").ID)

        Dim r = ares.AresOdpovedetNaDotazy()

        Assert.Equal(Result.ENavratKod.OK, r.ID)
        ' The answer to query 1 carries the subject's name. OF needs brackets because Of is a VB
        ' keyword.
        Assert.Equal("Stavby Lhotka s.r.o.", ares.AresOdpovediZaznamItem(1).VBAS(0).[OF].Value)
        ' Only the unknown number yields an error, so the whole list holds exactly one.
        Assert.Equal(1, ares.PocetVsechErrorsVSeznamu())
        Assert.Contains("Chyba 71", ares.AresErrorsToString(ares.AresOdpovediZaznamItem(2)))
    End Sub

    <Fact>
    Public Sub AresBasic_refuses_ico_that_is_no_number()
        Dim ares As New AresBasic(1, 10, "obec@example.cz", 30)
        ' A number with letters is refused and not queued, so answering the still empty list ends
        ' with JinaChyba instead of OK.
        Assert.Equal(Result.ENavratKod.NeplatneParametry, ares.PridejDotazDoSeznamu("12AB").ID)
        Assert.Equal(Result.ENavratKod.JinaChyba, ares.AresOdpovedetNaDotazy().ID)
    End Sub

    <Fact>
    Public Sub AresStandard_finds_active_subjects_by_name_in_municipality()
        Dim ares As New AresStandard(1, 10, "obec@example.cz", 30)
        ' The first query searches by a name and a municipality through PridejDotazDoSeznamu2, and
        ' the second by a surname and a personal number.
        Assert.Equal(Result.ENavratKod.OK, ares.PridejDotazDoSeznamu2("", "Stavby", "", Nothing, "Lhotka", 0).ID)
        ares.PomocneID = 2
        Assert.Equal(Result.ENavratKod.OK, ares.PridejDotazDoSeznamu("", "Novák", "7001011234").ID)

        Assert.Equal(Result.ENavratKod.OK, ares.AresOdpovedetNaDotazy().ID)

        ' Each of the two queries finds one record.
        Assert.Equal(2, ares.PocetVsechZaznamuVSeznamu())
        ' The indexes are the query id and then the position of the record within that query's
        ' answers.
        Assert.Equal("27074358", ares.AresOdpovediZaznamItem(1, 0).ICO)
        Assert.Contains("příjmení: Novák", ares.AresOdpovediToString())
    End Sub

    <Fact>
    Public Sub Queries_carry_the_ico_padded_to_eight_digits_and_a_repeated_query_is_refused()
        Dim basic As New AresBasic(1, 10, "obec@example.cz", 30)
        ' Five digits are padded with three leading zeros, 12345 to 00012345.
        Assert.Equal(Result.ENavratKod.OK, basic.PridejDotazDoSeznamu("12345").ID)
        Assert.Contains("hodnota položky = 00012345", basic.AresDotazyToString())

        Dim ares As New AresStandard(1, 10, "obec@example.cz", 30)
        Assert.Equal(Result.ENavratKod.OK, ares.PridejDotazDoSeznamu("27074358", "", "").ID)
        ares.PomocneID = 2
        Assert.Equal(Result.ENavratKod.OK, ares.PridejDotazDoSeznamu("71234567", "", "").ID)
        ares.PomocneID = 3
        ' The same number as query 1 is refused even though it is queued under a new id 3.
        Assert.Equal(Result.ENavratKod.NeplatneParametry, ares.PridejDotazDoSeznamu("27074358", "", "").ID)
    End Sub

    <Fact>
    Public Sub Proxy_bypasses_the_register_addresses()
        ' The arguments are the proxy address, the user name, the password and an empty bypass
        ' text.
        Dim p As New Proxy("http://127.0.0.1:3128", "uzivatel", "heslo", "")
        Dim wp = p.DejNastavenouProxy()
        Assert.Equal(New Uri("http://127.0.0.1:3128"), wp.Address)
        Assert.Equal(2, wp.BypassArrayList.Count)
        Assert.Equal(3, p.DejBypassURLList().Length)
    End Sub

    <Fact>
    Public Sub FileFromWeb_downloads_and_reports_a_missing_source()
        Dim source = Path.Combine(Path.GetTempPath(), "ares-test-zdroj.txt")
        File.WriteAllText(source, "obsah")
        Dim target = Path.Combine(Path.GetTempPath(), "ares-test-cil.txt")
        Dim f As New FileFromWeb()
        Dim err As String = ""

        ' The source is a file URI, so this download goes through no server at all.
        Assert.True(f.DownloadFile(New Uri(source).AbsoluteUri, target, err))
        Assert.Equal("obsah", File.ReadAllText(target))
        ' A source that does not exist makes DownloadFile return False, and its error text says
        ' so.
        Assert.False(f.DownloadFile(New Uri(source & ".chybi").AbsoluteUri, target, err))
        Assert.Contains("neexistuje", err)
    End Sub
End Class
