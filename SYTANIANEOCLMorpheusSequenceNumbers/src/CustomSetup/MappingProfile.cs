/*
 * Registers the AutoMapper maps between sequence-number entities and models, both single items and
 * paged collections.
 */
using ALTEVO.Core.Paging.Contracts;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Models;
using AutoMapper;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.CustomSetup;

public class MappingProfile : Profile
{
    public MappingProfile()
    {
        CreateMap<SequenceNumber, SequenceNumberModel>()
            .ForMember(mmb => mmb.Agenda, opt => opt.MapFrom(sn => sn.AgendaId)).ReverseMap();
        CreateMap<CollectionResult<SequenceNumber>, CollectionResult<SequenceNumberModel>>();
        
    }
}
