/*
 * Declares setup by connection string, application prefix and user id, then a per-code permission
 * check.
 */
namespace Syvafen.Fenix.Opravneni {
    public interface IOpravneniFxI {
        string ConnectionString { get; }
        void Initialize(string connectionString, string zkratkaAplikace, int idUzivatel);
        bool DejPrideleneOpravneni(string kodOpravneni);
    }
}
