using System;
using System.IO;
using Syvafen.Fenix.EETCommunicator;

// Does the legacy host's part for 018 (the till): creates the COM classes by their ProgIds, fills a sales
// receipt and sends it through the native library (the stand-in libEETComunic.so) to the registration
// service (the stand-in stubs/EETService, started here on 127.0.0.1:8090); sends it again as a repeat,
// once as a test message with the certificate in Base64, and once offline.
static class Program
{
    static int Main()
    {
        var service = EETService.EETServer.Start(8090);
        var eet = (IEETCommunicator)ComActivator.CreateObject("Syvafen.Fenix.EETCommunicator.EETCommunicator");
        var uctenka = (EETImputParam)ComActivator.CreateObject("Syvafen.Fenix.EETCommunicator.EETImputParam");
        uctenka.URLEETServer = "http://127.0.0.1:8090/eet/";
        uctenka.FileNamePFXCert = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "poplatnik.p12");
        uctenka.PFXCertPassword = "eet";
        uctenka.prvni_zaslani = true;
        uctenka.online = true;
        uctenka.id_pokl = "POK-1";
        uctenka.id_provoz = 11;
        uctenka.porad_cis = "2025/0001";
        uctenka.dat_trzby_ddmmyyyyhhmmss = DateTime.Now.ToString("dd/MM/yyyy/HH/mm/ss");
        uctenka.dic_popl = "CZ00000019";
        uctenka.zakl_dan1 = 1000; uctenka.dan1 = 210;
        uctenka.zakl_dan2 = 100; uctenka.dan2 = 12;
        uctenka.celk_trzba = 1322;
        uctenka.DokladTimeout = 2000;

        Console.WriteLine("OdesliUctenkuCertFile: " + eet.OdesliUctenkuCertFile(uctenka));
        uctenka.prvni_zaslani = false;
        Console.WriteLine("repeat:                " + eet.OdesliUctenkuCertFile(uctenka));
        uctenka.FileNamePFXCert = Convert.ToBase64String(File.ReadAllBytes(uctenka.FileNamePFXCert));
        uctenka.overeni = true;
        Console.WriteLine("OdesliUctenkuCertBase64 (overeni): " + eet.OdesliUctenkuCertBase64(uctenka));
        uctenka.online = false;
        Console.WriteLine("offline: " + eet.OdesliUctenkuCertBase64(uctenka));
        service.Close();
        return 0;
    }
}
