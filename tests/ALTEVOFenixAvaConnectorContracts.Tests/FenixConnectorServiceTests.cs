/*
 * Calls the static mapping helpers of FenixConnectorService directly, with no server involved.
 * They turn Fenix database records into platform models: an organization with its address, and a
 * folder. A further helper joins the parts of a composite external id.
 */
using ALTEVO.FenixAvaConnector.Contracts.AvaModels;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using Xunit;

namespace ALTEVOFenixAvaConnectorContracts.Tests;

/// <summary>002's mapping of Fenix database records to the platform models.</summary>
public class FenixConnectorServiceTests
{
    [Fact]
    public void Fenix_organization_maps_with_its_address()
    {
        var organization = new Organization();
        // The padded Dic and the blank DicEu check trimming. The tax id is expected back as
        // CZ12345678 with no spaces.
        var record = new FenixEkoSub { NazevOrganizace = "Alfa s.r.o.", Ico = 12345678m, Dic = " CZ12345678 ", DicEu = " " };
        // HouseNumber is expected to be CisOrientacni followed by the trimmed ZnakCisOrientacni:
        // 12 and "a " give "12a". Cisdom 740 does not appear in it, and StreetName loses its
        // padding.
        var address = new FenixAdresa { Ulice = " Dlouhá ", CisOrientacni = 12, ZnakCisOrientacni = "a ", Cisdom = 740, Obec = "Praha", Psc = 11000 };

        FenixConnectorService.MappingOrganization(organization, record, new List<FenixAdresa> { address }, new List<FenixUcet>());

        Assert.Equal("Alfa s.r.o.", organization.Name);
        Assert.Equal("12345678", organization.IdentificationNumber);
        Assert.Equal("CZ12345678", organization.TaxId);
        Assert.Equal("CZ", organization.ISOCountry);
        var mapped = Assert.Single(organization.Addresses);
        Assert.Equal("Dlouhá", mapped.StreetName);
        Assert.Equal("12a", mapped.HouseNumber);
    }

    [Fact]
    public void Folder_without_agenda_task_maps()
    {
        var folder = new Folder();
        var record = new EssSpis { Id = 5, Nazev = "Spis", Popis = "Popis", EssSpisovaZnacka = "SZ-5" };

        FenixConnectorService.MappingFolder(folder, record, "src");

        Assert.Equal("SZ-5", folder.Code);
        Assert.Contains("FENIX", folder.Metadata);
    }

    [Fact]
    public void External_id_joins_entity_record_mandant_and_source()
    {
        var source = Guid.NewGuid();
        // The expected format is entity|||record|||mandant.entityType.source, with three pipes
        // between the first three parts and dots after that.
        Assert.Equal($"kdf_ekosub|||7|||M1.Organization.{source}",
            FenixConnectorService.CreateExternalIdFromIdFenixEntityIDSourceID("kdf_ekosub", "7", "M1", "Organization", source));
        // A null record id yields an empty string instead of a partial id.
        Assert.Equal(string.Empty, FenixConnectorService.CreateExternalIdFromIdFenixEntityIDSourceID("kdf_ekosub", null, "M1", "Organization", source));
    }
}
