/*
 * Declares the client contract for a subject manager service. It covers asynchronous lookups,
 * listings and create, update and delete calls for address types, contact types, legal forms,
 * countries, organizations and persons. Get-only properties hand out separate endpoint interfaces
 * for relationship types, relationships, currencies, exchange rates, contacts and contact groups.
 * Every method returns a Task and ends with a CancellationToken that defaults to default. Many
 * lookups come as overload sets that differ by an acceptNotFound flag or by an applicationCode or
 * languageCode string, so the types of the positional arguments decide which member runs.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Connector;

public interface ISubjectManagerClient
{
    #region Address type

    Task<CollectionResult<AddressTypeListModel>> GetAddressTypesAsync(
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    #endregion Address type

    #region ContactType

    Task<CollectionResult<ContactTypeListModel>> GetContactTypesAsync(
        DataAccessLevel accessLevel = default, CancellationToken ct = default);

    /// <summary>
    /// This is a separate member from GetContactTypesAsync and has its own item type,
    /// ContactTypeListModel2, so switching between the two changes the shape of each listed item.
    /// </summary>
    Task<CollectionResult<ContactTypeListModel2>> GetContactTypes2Async(
        DataAccessLevel accessLevel = default, CancellationToken ct = default);

    /// <summary>
    /// Unlike the list calls, accessLevel has no default here and must be passed. A two-argument
    /// call such as (id, level) binds to this overload, because the other overload requires
    /// acceptNotFound as a third argument.
    /// </summary>
    Task<ContactTypeModel> GetContactTypeByIdAsync(string id, DataAccessLevel accessLevel,
        CancellationToken ct = default);

    /// <summary>
    /// A call with a third bool argument, such as (id, level, true), binds here. Both overloads
    /// declare a non-nullable ContactTypeModel.
    /// </summary>
    Task<ContactTypeModel> GetContactTypeByIdAsync(string id, DataAccessLevel accessLevel, bool acceptNotFound,
        CancellationToken ct = default);

    /// <summary>
    /// The result is declared ContactTypeModel?, so callers must handle null, while both lookups
    /// above declare a non-null type.
    /// </summary>
    Task<ContactTypeModel?> UpdateContactTypeAsync(string id, ContactTypeModelUpdate model,
        DataAccessLevel accessLevel, CancellationToken ct = default);

    #endregion ContactType

    #region LegalForm

    Task<CollectionResult<LegalFormListModel>> GetLegalFormsAsync(
        DataAccessLevel accessLevel = default, CancellationToken ct = default);

    Task<LegalFormModel?> GetLegalFormByIdAsync(string legalFormId,
        DataAccessLevel accessLevel = default, CancellationToken ct = default);

    Task<LegalFormModel> CreateLegalForm(LegalFormModelCreate model, DataAccessLevel accessLevel = default, CancellationToken ct = default);

    #endregion LegalForm

    #region Country

    /// <summary>
    /// Country lookups take no DataAccessLevel, and all eight declare CountryModel? results. The
    /// second positional argument picks the overload: a token, as in (code, token), binds to the
    /// (code, ct) form because the first overload expects a bool there, and a string binds to a
    /// languageCode overload.
    /// </summary>
    Task<CountryModel?> GetCountryByCodeAsync(string code, bool acceptNotFound = false, CancellationToken ct = default);
    Task<CountryModel?> GetCountryByCodeAsync(string code, CancellationToken ct = default);
    Task<CountryModel?> GetCountryByCodeAsync(string code, string languageCode, bool acceptNotFound = false, CancellationToken ct = default);
    Task<CountryModel?> GetCountryByCodeAsync(string code, string languageCode, CancellationToken ct = default);
    /// <summary>
    /// These use the same four-way scheme as the code lookups but are keyed by id: a bool second
    /// argument selects acceptNotFound, a string selects languageCode, and a token selects the bare
    /// (id, ct) form.
    /// </summary>
    Task<CountryModel?> GetCountryByIdAsync(string id, bool acceptNotFound = false, CancellationToken ct = default);
    Task<CountryModel?> GetCountryByIdAsync(string id, CancellationToken ct = default);
    Task<CountryModel?> GetCountryByIdAsync(string id, string languageCode, bool acceptNotFound = false, CancellationToken ct = default);
    Task<CountryModel?> GetCountryByIdAsync(string id, string languageCode, CancellationToken ct = default);

    /// <summary>
    /// Both pagingFilter and sortByPosition are required, so (filter, true) binds here only. A
    /// string or null third argument selects the overload below, whose languageCode is declared
    /// nullable, because null cannot convert to CancellationToken.
    /// </summary>
    Task<CollectionResult<CountryListModel>> GetCountriesAsync(PagingFilter pagingFilter, bool sortByPosition,
        CancellationToken ct = default);

    Task<CollectionResult<CountryListModel>> GetCountriesAsync(PagingFilter pagingFilter, bool sortByPosition,
        string? languageCode, CancellationToken ct = default);

    /// <summary>
    /// Takes the same paging and sort inputs as GetCountriesAsync but yields full CountryModel
    /// items instead of CountryListModel, and it has no languageCode variant.
    /// </summary>
    Task<CollectionResult<CountryModel>> ExportCountriesAsync(PagingFilter pagingFilter, bool sortByPosition, CancellationToken ct = default);

    #endregion Country

    #region Organization

    /// <summary>
    /// The four id overloads split by their second parameter. A string, as in (id, appCode), goes
    /// to an applicationCode overload, and a bool, as in (id, true), goes to one of the
    /// includeDefaultImages-first overloads. Within each pair, one overload adds acceptNotFound.
    /// </summary>
    Task<OrganizationModel?> GetOrganizationByIdAsync(string organizationId, string applicationCode,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        bool acceptNotFound = false, CancellationToken ct = default);

    Task<OrganizationModel?> GetOrganizationByIdAsync(string organizationId, string applicationCode,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<OrganizationModel?> GetOrganizationByIdAsync(string organizationId, bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default, bool acceptNotFound = false,
        CancellationToken ct = default);

    Task<OrganizationModel?> GetOrganizationByIdAsync(string organizationId, bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    /// <summary>
    /// The identification overloads split by how many leading strings are passed. Three strings
    /// means number, countryCode and applicationCode, two strings means number and countryCode, and
    /// one string means organizationCode. A call such as (number, country) cannot bind to the
    /// one-string overloads, because their second parameter is a bool.
    /// </summary>
    Task<OrganizationModel?> GetOrganizationByIdentificationAsync(string number, string countryCode,
        string applicationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        bool acceptNotFound = false, CancellationToken ct = default);

    Task<OrganizationModel?> GetOrganizationByIdentificationAsync(string number, string countryCode,
        string applicationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<OrganizationModel?> GetOrganizationByIdentificationAsync(string number, string countryCode,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        bool acceptNotFound = false, CancellationToken ct = default);

    Task<OrganizationModel?> GetOrganizationByIdentificationAsync(string number, string countryCode,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    /// <summary>
    ///     Get organization by identification - doesn't include country code
    /// </summary>
    Task<OrganizationModel?> GetOrganizationByIdentificationAsync(string organizationCode,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        bool acceptNotFound = false, CancellationToken ct = default);

    /// <summary>
    ///     Get organization by identification - doesn't include country code
    /// </summary>
    Task<OrganizationModel?> GetOrganizationByIdentificationAsync(string organizationCode,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    /// <summary>
    /// Every parameter is optional, so a bare call sends a null filter, includeDefaultImages false
    /// and the default access level.
    /// </summary>
    Task<CollectionResult<OrganizationListModel>> GetOrganizationsAsync(
        OrganizationFilter? organizationFilter = null,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    /// <summary>
    /// Neither current-organization overload takes an organization id, so no argument names which
    /// organization comes back. This overload differs from the other one only by the leading
    /// applicationCode.
    /// </summary>
    Task<OrganizationModel?> GetCurrentOrganizationAsync(string applicationCode, bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default, CancellationToken ct = default);

    /// <summary>
    /// The space-owner calls return their own OrganizationSpaceOwnerModel type and, unlike the
    /// current-organization calls, take no DataAccessLevel.
    /// </summary>
    Task<OrganizationSpaceOwnerModel?> GetSpaceOwnerOrganizationAsync(string applicationCode,
        bool includeDefaultImages = false,
        CancellationToken ct = default);

    Task<OrganizationModel?> GetCurrentOrganizationAsync(bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<OrganizationSpaceOwnerModel?> GetSpaceOwnerOrganizationAsync(bool includeDefaultImages = false,
        CancellationToken ct = default);

    Task<OrganizationModel> CreateOrganizationAsync(OrganizationModelCreate model, string applicationCode,
        bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<OrganizationModel> CreateOrganizationAsync(OrganizationModelCreate model,
        bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    /// <summary>
    /// The update result is nullable. The applicationCode string sits before the model, so (id,
    /// appCode, model) and (id, model) reach different overloads by arity and argument type.
    /// </summary>
    Task<OrganizationModel?> UpdateOrganizationAsync(string organizationId, string applicationCode,
        OrganizationModelUpdate model, bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<OrganizationModel?> UpdateOrganizationAsync(string organizationId, OrganizationModelUpdate model, bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<bool> DeleteOrganizationByIdAsync(string organizationId, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    #endregion Organization

    #region Person

    Task<PersonModel?> GetCurrentPersonAsync(bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default, CancellationToken ct = default);

    /// <summary>
    /// Unlike the organization lookups, this is a single method in which acceptNotFound is an
    /// optional flag defaulting to false.
    /// </summary>
    Task<PersonModel?> GetPersonByIdAsync(string personId, bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        bool acceptNotFound = false, CancellationToken ct = default);

    Task<CollectionResult<PersonListModel>> GetPersonsAsync(PersonFilter personFilter, bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<PersonModel> CreatePersonAsync(PersonModelCreate model, bool includeDefaultImages = false,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    Task<PersonModel?> UpdatePersonAsync(string personId, PersonModelUpdate model,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default, CancellationToken ct = default);

    Task<bool> DeletePersonByIdAsync(string personId, DataAccessLevel accessLevel = default,
        CancellationToken ct = default);

    #endregion Person

    #region OrganizationRelationshipType

    /// <summary>
    /// The remaining areas are reached through these get-only endpoint properties, as in
    /// client.Contacts.GetContactByIdAsync(...), rather than through methods on this interface.
    /// </summary>
    ISubjectManagerClientOrganizationRelationshipTypeEndpoint OrganizationRelationshipTypes { get; }

    #endregion OrganizationRelationshipType

    #region OrganizationRelationship

    ISubjectManagerClientOrganizationRelationshipEndpoint OrganizationRelationships { get; }

    #endregion OrganizationRelationship

    #region Currency

    ISubjectManagerClientCurrencyEndpoint Currencies { get; }

    #endregion Currency

    #region CurrencyExchangeRate

    ISubjectManagerClientCurrencyExchangeRateEndpoint CurrencyExchangeRates { get; }

    #endregion CurrencyExchangeRate

    #region Contact

    ISubjectManagerClientContactEndpoint Contacts { get; }

    #endregion

    #region ContactGroup

    ISubjectManagerClientContactGroupEndpoint ContactGroups { get; }

    #endregion
}
