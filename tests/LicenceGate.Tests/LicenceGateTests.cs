/*
 * Tests a licence gate that must refuse records it cannot verify, and a feature list read from the
 * aplikace table through a shared OLE DB connection. The feature-list test first deletes its two
 * rows, ids 9901 and 9902, and then inserts them again, so a rerun starts from the same data. Then
 * it registers the connection string with ConnectionKeeper before building the list.
 */
using System.Data.OleDb;
using Syvafen.Fenix.LicenceGate;
using Syvafen.Fenix.SpolecneKlient;
using Xunit;
using Inner = Syvafen.Fenix.SpolecneKlient.LicensingII;

// The licence check stays in force: no record here is valid, so the gate refuses; the feature lists
// behind it are tested on their own (database of db/start.sh, tables aplikace/aplfun of db/055_opravneni.sql).
public class LicenceGateTests
{
    const string Db = "Provider=SQLOLEDB;Data Source=fenix-db;Initial Catalog=fenix;User ID=fenix;Password=fenix";

    [Fact]
    public void Gate_refuses_a_record_it_cannot_verify()
    {
        var gate = new LicenceChecker();
        // Initialize returns false and leaves State at NotVerified, after which both client and
        // feature checks answer false.
        Assert.False(gate.Initialize("QUJDREVGR0g=", "00012345"));
        Assert.Equal(Inner.LicenceChecker.eLicenceRecordState.NotVerified, gate.State);
        Assert.False(gate.IsClientLicensed("00012345"));
        Assert.False(gate.IsFeatureLicensed("00012345", "UCT"));

        var other = new LicenceChecker();
        // The comma list has an empty entry between two values. NonSpecificInitialize still fails,
        // with ICO left empty, the ICO list null and State at its enum default.
        Assert.False(other.NonSpecificInitialize("QUJDREVGR0g=", "00012345,,27074358"));
        Assert.Equal(string.Empty, other.ICO);
        Assert.Null(other.GetListICO());
        Assert.Equal(default(Inner.LicenceChecker.eLicenceRecordState), other.State);
    }

    [Fact]
    public void Feature_list_counts_finds_and_filters_without_a_licence()
    {
        using (var cn = new OleDbConnection(Db))
        {
            cn.Open();
            new OleDbCommand("DELETE FROM aplikace WHERE id_apl IN (9901, 9902)", cn).ExecuteNonQuery();
            new OleDbCommand("INSERT INTO aplikace (id_apl, prefix_apl, nazev_apl) VALUES (9901, 'TSA', 'Test A'), (9902, 'TSB', 'Test B')", cn).ExecuteNonQuery();
        }
        // BuildContent below takes no connection argument, so the connection string is handed to
        // ConnectionKeeper here first.
        ConnectionKeeper.SetConnStringIfEmpty(Db, SpojeniDb.ESupportedProviders.SQLOLEDB);
        var list = new LicenceFeatureList();

        list.BuildContent(LicenceFeatureList.TypeOfContent.Features);

        // An item's position is its id_apl here, so 9902 finds Test B, and Find by Code TSB and by
        // Position 9902 must give the same item.
        Assert.Equal("Test B", list.GetItemByPosition(9902).Name);
        Assert.Equal("TSA", list.GetItemByCode("TSA").Code);
        Assert.Equal(list.Find("Code", "TSB"), list.Find("Position", 9902));
        // Count is only a lower bound because other rows may exist; with no licence loaded,
        // LicencedCount stays 0 and nothing is enabled.
        Assert.True(list.Count >= 2);
        Assert.Equal(0, list.LicencedCount);
        Assert.Empty(list.GetNowEnabledItems());
    }
}
