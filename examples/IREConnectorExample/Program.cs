using System;
using System.Data.OleDb;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Syvafen.Fenix.IRE.Connector;

// Does the legacy host's part for 023: the host's economic subject 4291 and debtor 4292 are in its tables and
// its user ire_admin has a notification subscriber; the host creates the COM class by its ProgId, initialises
// it with its connection, checks the subject and the debtor in the insolvency register (the ISIR stand-in,
// started here on 127.0.0.1:8741 as the database setting IRE_UrlWsIsir says), puts the debtor on its user's
// watch list and takes it off again, then opens each dialog the host offers (closed again after a second). In the
// details of subjects 4291, 4293 and 4294 its user presses the VAT-payer check (the VAT-payer register's stand-in,
// started here on 127.0.0.1:8742 as the program's .config says) and the answer is printed.
// Needs the database of db/start.sh and a display (xvfb-run).
static class Program
{
    const string Db = "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix";

    static void Sql(params string[] prikazy)
    {
        using (var cn = new OleDbConnection(Db))
        {
            cn.Open();
            foreach (var sql in prikazy) new OleDbCommand(sql, cn).ExecuteNonQuery();
        }
    }

    // each dialog the job opens is closed after a second; its title is printed
    static void Dialog(string job, Action action)
    {
        var timer = new Timer { Interval = 1000 };
        timer.Tick += (s, e) =>
        {
            var okno = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal);
            if (okno == null) return;
            Console.WriteLine(job + ": dialog \"" + okno.Text + "\"");
            okno.Close();
        };
        timer.Start();
        action();
        timer.Dispose();
    }

    // the host's user opens the subject's detail and presses its VAT-payer check; the check's answer is printed
    static void VatCheck(Connector._Connector connector, int ekSub)
    {
        Form detail = null;
        var timer = new Timer { Interval = 1000 };
        timer.Tick += (s, e) =>
        {
            var okno = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal);
            if (okno == null) return;
            if (detail == null)
            {
                detail = okno;
                okno.BeginInvoke(new Action(((Button)okno.Controls.Find("btnOveritCrpDph", true)[0]).PerformClick));
                return;
            }
            string Pole(string nazev) => okno.Controls.Find(nazev, true)[0].Text;
            if (okno != detail)
                Console.WriteLine("VAT-payer check of " + detail.Text + ": dialog \"" + okno.Text + "\": DIČ " + Pole("txtDic") + ", " + Pole("txtStav") + ", FÚ " + Pole("txtCisloFU") +
                    ", unreliable since " + Pole("txtDatumZver") + ", accounts " + string.Join(" ", ((DataGridView)okno.Controls.Find("dgvUctyPlatce", true)[0]).Rows.Cast<DataGridViewRow>().Select(r => r.Cells[0].Value + "/" + r.Cells[1].Value)));
            okno.Close();
        };
        timer.Start();
        connector.ZobrazDetailEkSubjektu(ekSub);
        timer.Dispose();
    }

    [STAThread]
    static int Main()
    {
        var isir = new IsirService.IsirServer(8741, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "isir-data.xml"));
        var crpDph = new CrpDphService.CrpDphServer(8742, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "crpdph-data.xml"));
        Sql("DELETE FROM kdf_ekosub WHERE ek_sub IN (4291, 4293, 4294)", "DELETE FROM poh_dluznik WHERE dluznik = 4292",
            "INSERT INTO kdf_ekosub (ek_sub, naz_org, ico, dic_eu, dic_ico, typ_os, pldph, stav, typ_cinnosti) VALUES (4291, 'STAVBY MORAVA s.r.o.', '25596641', 'CZ', '25596641', 'P', 'A', 1, 0), " +
            "(4293, 'Spolehlivá a.s.', '27082440', 'CZ', '27082440', 'P', 'A', 1, 0), (4294, 'Neznámá s.r.o.', '99999999', 'CZ', '99999999', 'P', 'A', 1, 0)",
            "INSERT INTO poh_dluznik (dluznik, cis_dluz, jmeno, prijmeni, narozeni, akt_dluznik, typ_dluz) VALUES (4292, '7001011234', 'Petr', 'Dvořák', '1970-01-01', 1, 1)",
            "DELETE FROM uzivatel WHERE id_uziv = 4291", "INSERT INTO uzivatel (id_uziv, login_uziv, admin_uziv) VALUES (4291, 'ire_admin', 1)");

        var connector = (Connector._Connector)ComActivator.CreateObject("Syvafen.Fenix.IRE.Connector.Connector");
        Console.WriteLine("Initialize: " + connector.Initialize(Db, "IRE", "ire_admin"));
        // IRE is installed on the host: its tables are made as at IRE's first login (over the connection Initialize keeps)
        Syvafen.Fenix.IRE.Business.DatabaseChecker.OveritUpravitStruktury(new Syvafen.Fenix.SpolecneKlient.SpojeniDb.ConnectionInfo { ConnString = Db });
        Sql("DELETE FROM ire_predplatitel WHERE id_predplatitel = 4291",
            "INSERT INTO ire_predplatitel (id_predplatitel, ico, nazev, email, neaktivni, poznamka, typ_reportu, id_uziv) VALUES (4291, 0, 'Účtárna', 'uctarna@example.cz', 0, ' ', 2, 4291)");
        Console.WriteLine("AktualizujStavEksubu(4291): " + connector.AktualizujStavEksubu(4291));
        Console.WriteLine("AktualizujStavPlatcePohledavek(4292): " + connector.AktualizujStavPlatcePohledavek(4292));
        Console.WriteLine("ZkontrolujExistenciPredplatiteleProLogin: " + connector.ZkontrolujExistenciPredplatiteleProLogin("ire_admin"));
        var dluznici = new[] { 4292 };
        Console.WriteLine("PridejPlatcePohledavekDoSledSubjektuProLogin: " + connector.PridejPlatcePohledavekDoSledSubjektuProLogin(ref dluznici, "ire_admin"));
        var predplatitele = new[] { 4291 };
        Console.WriteLine("PridejPlatcePohledavekDoSledSubjektu: " + connector.PridejPlatcePohledavekDoSledSubjektu(ref dluznici, predplatitele));
        Console.WriteLine("OdeberPlatcePohledavekZeSledSubjektuProLogin: " + connector.OdeberPlatcePohledavekZeSledSubjektuProLogin(ref dluznici, "ire_admin"));

        Dialog("ZobrazZaznamySubjektu", () => connector.ZobrazZaznamySubjektu("25596641", "", "STAVBY MORAVA s.r.o."));
        foreach (var ekSub in new[] { 4291, 4293, 4294 })
            VatCheck(connector, ekSub);
        Dialog("ZobrazDetailPlatcePohledavek", () => connector.ZobrazDetailPlatcePohledavek(4292));
        Dialog("OveritHromadnePlatcePohledavek", () => connector.OveritHromadnePlatcePohledavek(ref dluznici));
        Dialog("VyberPredplatitele", () => Console.WriteLine("VyberPredplatitele: " + connector.VyberPredplatitele().Length + " picked"));
        Dialog("ZalozPredplatiteleProLogin", () => Console.WriteLine("ZalozPredplatiteleProLogin: " + connector.ZalozPredplatiteleProLogin("ire_admin")));
        Dialog("SpravovatPredplatiteleProLogin", () => connector.SpravovatPredplatiteleProLogin("ire_admin"));
        isir.Stop();
        crpDph.Stop();
        return 0;
    }
}
