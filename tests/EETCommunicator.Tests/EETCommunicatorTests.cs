/*
 * Sends a sales receipt through EETCommunicator to a local HTTP listener on port 8091. An xUnit
 * class fixture starts the listener once for the class and closes it after the last test. Uctenka
 * builds one fixed receipt whose PFX certificate file sits next to the test binaries. The tests
 * send it once by certificate path and once by certificate content in Base64, and match the text
 * that comes back.
 */
using System;
using System.IO;
using System.Net;
using Syvafen.Fenix.EETCommunicator;
using Xunit;

// The native library is the stand-in libEETComunic.so; the registration service is stubs/EETService.
public class EETServiceFixture : IDisposable
{
    /// <summary>
    /// Started when the fixture is built, before any test runs; the port must match the URL in
    /// Uctenka.
    /// </summary>
    public readonly HttpListener Listener = EETService.EETServer.Start(8091);
    public void Dispose() { Listener.Close(); }
}

public class EETCommunicatorTests : IClassFixture<EETServiceFixture>
{
    /// <summary>
    /// The fixture is not used in the body, but taking it makes xUnit build the fixture and so
    /// start the listener.
    /// </summary>
    public EETCommunicatorTests(EETServiceFixture fixture) { }

    private static EETImputParam Uctenka()
    {
        return new EETImputParam
        {
            URLEETServer = "http://127.0.0.1:8091/eet/",
            FileNamePFXCert = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "poplatnik.p12"),
            PFXCertPassword = "eet",
            prvni_zaslani = true,
            id_pokl = "POK-1",
            id_provoz = 273,
            porad_cis = "2025/0042",
            dat_trzby_ddmmyyyyhhmmss = "14/12/2025/10/30/00",
            dic_popl = "CZ00000019",
            zakl_dan1 = 100,
            dan1 = 21,
            celk_trzba = 121,
            DokladTimeout = 5000,
            online = true,
        };
    }

    [Fact]
    public void OdesliUctenkuCertFile_registers_receipt_and_returns_fik()
    {
        IEETCommunicator eet = new EETCommunicator();

        string odpoved = eet.OdesliUctenkuCertFile(Uctenka());

        Assert.Matches(@"^FIK=[0-9a-f-]{36}-11;BKP=([0-9A-F]{8}-){4}[0-9A-F]{8};PKP=", odpoved);
    }

    [Fact]
    public void OdesliUctenkuCertBase64_in_test_mode_gets_code_0()
    {
        IEETCommunicator eet = new EETCommunicator();
        var uctenka = Uctenka();
        // The same field now holds the certificate bytes as Base64 text rather than a file path.
        uctenka.FileNamePFXCert = Convert.ToBase64String(File.ReadAllBytes(uctenka.FileNamePFXCert));
        // With overeni set, the reply must start with CHYBA=0 followed by a space.
        uctenka.overeni = true;

        Assert.StartsWith("CHYBA=0 ", eet.OdesliUctenkuCertBase64(uctenka));
    }
}
