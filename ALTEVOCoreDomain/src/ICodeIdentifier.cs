/*
 * An entity contract that adds a string Code to IEntity.
 */
namespace ALTEVO.Core.Domain
{
    public interface ICodeIdentifier : IEntity
    {
        string Code { get; }
    }
}
