using System.IO;
using Syvafen.Fenix.RtfGenerator;
using Xunit;

public class TiskTests
{
    [Fact]
    public void TiskSestavy_fills_merge_fields_into_temp_copy()
    {
        string dir = Path.Combine(Path.GetTempPath(), "rtfgen-test") + Path.DirectorySeparatorChar;
        Directory.CreateDirectory(dir);
        File.WriteAllText(dir + "sablona.rtf", @"{\rtf1\ansi {\fonttbl\f0 Arial;}\f0 Jmeno: \\JMENO\\ konec\par}");
        var pole = new ColPolozkaSlucovaciPole();
        pole.Add("JMENO", "Novak");

        string vysledek = new Tisk(pole).TiskSestavy(dir, "sablona", EnFormatPapiru.eA4NaVysku, false);

        string text = File.ReadAllText(vysledek);
        Assert.Contains("Novak", text);
        Assert.DoesNotContain("JMENO", text);
    }
}
