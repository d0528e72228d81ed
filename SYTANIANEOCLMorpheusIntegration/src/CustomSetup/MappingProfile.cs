/*
 * Registers AutoMapper maps from process queue entities to their summary models, both for single
 * items and for paged collection results.
 */
using AutoMapper;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Models;
using ALTEVO.Core.Paging.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Integration.CustomSetup;

/// <summary>
/// Integration Automapper mapping profile.
/// </summary>
public class MappingProfile : Profile
{
    public MappingProfile()
    {
        // Entity/Model
        CreateMap<IntegrationProcessQueue, IntegrationProcessQueueModelSummary>();
        // IncludeAllDerived lets maps for types derived from these collection result types reuse
        // this configuration.
        CreateMap<CollectionResult<IntegrationProcessQueue>, CollectionResult<IntegrationProcessQueueModelSummary>>()
            .IncludeAllDerived();
    }
}
