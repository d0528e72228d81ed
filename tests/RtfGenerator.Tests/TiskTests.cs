/*
 * Checks that Tisk.TiskSestavy fills an RTF template from the fields in a ColPolozkaSlucovaciPole
 * and returns the path of the filled result. The first test covers plain backslash-delimited merge
 * fields. The second covers the IF, VIF and CIS constructs. Templates go into a shared temp
 * folder, and the result is read as raw text or through a RichTextBox that strips the RTF markup.
 */
using System.IO;
using System.Windows.Forms;
using Syvafen.Fenix.RtfGenerator;
using Xunit;

public class TiskTests
{
    [Fact]
    public void TiskSestavy_fills_merge_fields_into_temp_copy()
    {
        // The trailing separator is needed because template paths are built by plain
        // concatenation, dir plus file name.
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

    /// <summary>
    /// With M and 5 the true branches give "pane" and "mnoho"; with Z and 1 the false ones give
    /// "pani" and "malo", since 1 is not above 2. In both cases the CIS block's three paragraphs
    /// come out numbered 1 to 3.
    /// </summary>
    [Theory]
    [InlineData("M", "5", "Vazeny pane Novak,\nStav: mnoho\n1. prvni\n2. druhy\n3. treti\nKonec")]
    [InlineData("Z", "1", "Vazeny pani Novak,\nStav: malo\n1. prvni\n2. druhy\n3. treti\nKonec")]
    public void TiskSestavy_keeps_the_true_branch_and_numbers_the_block(string pohlavi, string pocet, string ocekavany)
    {
        string dir = Path.Combine(Path.GetTempPath(), "rtfgen-test") + Path.DirectorySeparatorChar;
        Directory.CreateDirectory(dir);
        File.WriteAllText(dir + "podminky.rtf", @"{\rtf1\ansi {\fonttbl\f0 Arial;}\f0 Vazeny \\IF\\POHLAVI\\=M\{pane\}\{pani\}\\ \\JMENO\\,\par Stav: \\VIF\\POCET\\>2[mnoho][malo]\\\par \\CIS |prvni\par druhy\par treti|\\\par Konec\par}");
        var pole = new ColPolozkaSlucovaciPole();
        pole.Add("POHLAVI", pohlavi);
        pole.Add("JMENO", "Novak");
        pole.Add("POCET", pocet);

        string vysledek = new Tisk(pole).TiskSestavy(dir, "podminky", EnFormatPapiru.eA4NaVysku, false);

        using (var rtf = new RichTextBox())
        {
            rtf.LoadFile(vysledek, RichTextBoxStreamType.RichText);
            // TrimEnd drops the line break left by the final \par.
            Assert.Equal(ocekavany, rtf.Text.TrimEnd());
        }
    }
}
