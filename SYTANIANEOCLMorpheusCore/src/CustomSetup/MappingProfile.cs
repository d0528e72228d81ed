/*
 * Registers mappings between lookup entities and models in both directions, including paged
 * collections of them, with the entity's Type carried as the model's EnumType.
 */
using ALTEVO.Core.Paging.Contracts;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Models;

namespace SYTANIA.NEO.CL.Morpheus.Core.CustomSetup;

public class MappingProfile : Profile
{
    public MappingProfile()
    {
        CreateMap<LookupEntity, LookupModel>()
            .ForMember(x => x.EnumType, opt => opt.MapFrom(mmb => mmb.Type))
            .ReverseMap();
        CreateMap<CollectionResult<LookupEntity>, CollectionResult<LookupModel>>()
            .ReverseMap();
    }
}
