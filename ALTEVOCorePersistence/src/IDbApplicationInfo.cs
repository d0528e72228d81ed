/*
 * Minimal application description made of a validity flag plus an application code.
 */
namespace ALTEVO.Core.Persistence;

public interface IDbApplicationInfo
{
    bool IsValid { get; }

    string ApplicationCode { get; }
}
