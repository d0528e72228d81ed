/*
 * Checks how OpravneniFxI loads the permission codes that a user holds in one application, and how
 * DejPrideleneOpravneni answers for a code. The constructor runs before every test and deletes and
 * reinserts fixture rows with ids 5501 to 5599 across the application, function, group, user and
 * link tables, so each test starts from the same data. A code counts only when it comes from one
 * of the user's groups that belongs to the named application.
 */
using System;
using System.Data.OleDb;
using Syvafen.Fenix.Opravneni;
using Xunit;

// Runs against the MariaDB that db/start.sh starts (FENIX_DB_HOST / FENIX_DB_PORT).
public class OpravneniFxITests {
    /// <summary>
    /// Every fixture write and every Initialize call uses this one string; the failure test changes
    /// only its password.
    /// </summary>
    private const string ConnString = "Provider=SQLOLEDB;Data Source=(local);Initial Catalog=fenix;User ID=fenix;Password=fenix";

    /// <summary>
    /// Deletes come first and stay within ids 5501 to 5599, so leftovers of an earlier run are
    /// cleared and other rows are left alone.
    /// </summary>
    public OpravneniFxITests() {
        // User 5501 is in group 5501 (application T55A: CTENI, ZAPIS) and group 5502 (application T55B: JINA_APL);
        // group 5503 (T55A: MAZANI) belongs to user 5502 only.
        Run("DELETE FROM aplikace WHERE id_apl BETWEEN 5501 AND 5599",
            "DELETE FROM aplfun WHERE id_fun BETWEEN 5501 AND 5599",
            "DELETE FROM aplskup WHERE id_skup BETWEEN 5501 AND 5599",
            "DELETE FROM skupfun WHERE id_skup BETWEEN 5501 AND 5599",
            "DELETE FROM uzivatel WHERE id_uziv BETWEEN 5501 AND 5599",
            "DELETE FROM uzivsk WHERE id_uziv BETWEEN 5501 AND 5599",
            "DELETE FROM apluziv WHERE id_uziv BETWEEN 5501 AND 5599",
            "INSERT INTO aplikace (id_apl, prefix_apl) VALUES (5501, 'T55A'), (5502, 'T55B')",
            "INSERT INTO aplfun (id_fun, kod_fun) VALUES (5501, 'CTENI'), (5502, 'ZAPIS'), (5503, 'MAZANI'), (5504, 'JINA_APL')",
            "INSERT INTO aplskup (id_skup, id_apl) VALUES (5501, 5501), (5502, 5502), (5503, 5501)",
            "INSERT INTO skupfun (id_skup, id_fun) VALUES (5501, 5501), (5501, 5502), (5502, 5504), (5503, 5503)",
            "INSERT INTO uzivatel (id_uziv, login_uziv) VALUES (5501, 'novak'), (5502, 'svoboda')",
            "INSERT INTO uzivsk (id_uziv, id_skup) VALUES (5501, 5501), (5501, 5502), (5502, 5503)",
            "INSERT INTO apluziv (id_apl, id_uziv) VALUES (5501, 5501), (5501, 5502)");
    }

    /// <summary>
    /// Opens one connection for all statements and runs them in the order given; a failing
    /// statement throws, and the ones after it do not run.
    /// </summary>
    private static void Run(params string[] statements) {
        using (var conn = new OleDbConnection(ConnString)) {
            conn.Open();
            foreach (string sql in statements)
                new OleDbCommand(sql, conn).ExecuteNonQuery();
        }
    }

    [Fact]
    public void Initialize_LoadsTheCodesOfTheUsersGroupsInThatApplicationOnly() {
        var opravneni = new OpravneniFxI();
        // User 5501 in T55A gets CTENI and ZAPIS from group 5501. MAZANI sits in another user's
        // group, and JINA_APL comes from this user's T55B group, so both answer false.
        opravneni.Initialize(ConnString, "T55A", 5501);

        Assert.True(opravneni.Inicialized);
        Assert.True(opravneni.DejPrideleneOpravneni("CTENI"));
        Assert.True(opravneni.DejPrideleneOpravneni("ZAPIS"));
        Assert.False(opravneni.DejPrideleneOpravneni("MAZANI"));
        Assert.False(opravneni.DejPrideleneOpravneni("JINA_APL"));
    }

    [Fact]
    public void Initialize_ForAnotherUser_DropsTheCodesOfTheEarlierUser() {
        var opravneni = new OpravneniFxI();
        opravneni.Initialize(ConnString, "T55A", 5501);
        // The second Initialize on the same object replaces the loaded codes instead of adding to
        // them, so only user 5502's MAZANI remains.
        opravneni.Initialize(ConnString, "T55A", 5502);

        Assert.True(opravneni.DejPrideleneOpravneni("MAZANI"));
        Assert.False(opravneni.DejPrideleneOpravneni("CTENI"));
        Assert.False(opravneni.DejPrideleneOpravneni("ZAPIS"));
    }

    [Fact]
    public void DejPrideleneOpravneni_TrimsTheCodeButMatchesCase() {
        var opravneni = new OpravneniFxI();
        opravneni.Initialize(ConnString, "T55A", 5501);

        // Surrounding spaces are ignored but case is not, and a code of spaces only matches
        // nothing.
        Assert.True(opravneni.DejPrideleneOpravneni("  ZAPIS "));
        Assert.False(opravneni.DejPrideleneOpravneni("zapis"));
        Assert.False(opravneni.DejPrideleneOpravneni("   "));
    }

    [Fact]
    public void Initialize_RefusesAMissingUserId() {
        var opravneni = new OpravneniFxI();

        // An id of 0 is refused with ArgumentNullException naming idUzivatel, and the instance
        // then grants nothing.
        var ex = Assert.Throws<ArgumentNullException>(() => opravneni.Initialize(ConnString, "T55A", 0));
        Assert.Equal("idUzivatel", ex.ParamName);
        Assert.False(opravneni.DejPrideleneOpravneni("CTENI"));
    }

    [Fact]
    public void Initialize_WhenTheDatabaseRefuses_LeavesTheInstanceUninitialized() {
        var opravneni = new OpravneniFxI();

        // With a wrong password the database refuses, and the error comes out as a plain Exception
        // whose message starts with this Czech loading-error text; Inicialized stays false.
        var ex = Assert.Throws<Exception>(() => opravneni.Initialize(ConnString.Replace("Password=fenix", "Password=wrong"), "T55A", 5501));
        Assert.StartsWith("Nastala chyba při načítání přidělených oprávnění", ex.Message);
        Assert.False(opravneni.Inicialized);
    }
}
