/*
 * Contract for objects that build a deep copy using an AutoMapper mapper.
 */
using AutoMapper;

namespace SYTANIA.NEO.CL.Morpheus.Core.Entities;

public interface IDeepCopyable {
    object DeepCopy(IMapper mapper);
}
