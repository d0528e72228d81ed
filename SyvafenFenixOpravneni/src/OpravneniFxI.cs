/*
 * Loads the distinct function codes granted to one user in one application through group
 * membership, and answers yes/no checks against that in-memory list. Initialize validates its
 * arguments, stores them and runs the load. It sets the initialized flag only after the load
 * returns, so checks made before a successful Initialize return false. Load failures are rethrown
 * wrapped with a Czech message, keeping the original exception as the inner one.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
namespace Syvafen.Fenix.Opravneni {
    public class OpravneniFxI : IOpravneniFxI {
        private string connectionString;
        private string zkratkaAplikace;
        private int idUzivatel;
        private bool inicialized;
        private List<string> pridelenaOpravneni;
        public bool Inicialized { get { return inicialized; } }
        public string ConnectionString { get { return connectionString; } }
        public OpravneniFxI() {
        }
        public void Initialize(string connectionString, string zkratkaAplikace, int idUzivatel) {
            // All three checks run before any field is assigned, so a rejected call leaves the
            // earlier state untouched.
            if (connectionString == null)
                throw new ArgumentNullException("connectionString");
            if (zkratkaAplikace == null)
                throw new ArgumentNullException("zkratkaAplikace");
            if (idUzivatel <= 0)
                throw new ArgumentNullException("idUzivatel"); 
            this.connectionString = connectionString;
            this.zkratkaAplikace = zkratkaAplikace;
            this.idUzivatel = idUzivatel;
            NacteniPrirazenychOpravneni();
            // A load that throws skips this line. After an earlier success the flag stays true
            // while the list was already cleared.
            inicialized = true;
        }
        internal void NacteniPrirazenychOpravneni() {   
            // Repeated Initialize calls clear the existing list first, so codes from an earlier
            // user or application do not stay.
            if (pridelenaOpravneni == null)
                pridelenaOpravneni = new List<string>();
            else
                pridelenaOpravneni.Clear();
            using (OleDbConnection conn = new OleDbConnection(connectionString))
                try {
                    conn.Open();
                    // The joins go user, user groups, application groups, group functions,
                    // function codes, limited to one user id and one application prefix.
                    using (OleDbCommand commSelect = new OleDbCommand("SELECT DISTINCT aplfun.kod_fun FROM aplfun,skupfun,aplskup,uzivsk,uzivatel,apluziv,aplikace" +
                                                                       @" WHERE  uzivatel.id_uziv = uzivsk.id_uziv
                        AND uzivsk.id_skup = aplskup.id_skup
                        AND aplskup.id_apl = aplikace.id_apl
                        AND aplskup.id_skup = skupfun.id_skup
                        AND skupfun.id_fun = aplfun.id_fun
                        AND uzivatel.id_uziv = ?
                        AND aplikace.prefix_apl = ?
                        ORDER by aplfun.kod_fun", conn)) {
                        // OleDb placeholders are positional "?" marks, so the parameter names are
                        // ignored and this Add order must match the query: user id first, then
                        // prefix.
                        commSelect.Parameters.Add(new OleDbParameter("@id_uziv", OleDbType.Integer)).Value = idUzivatel;
                        commSelect.Parameters.Add(new OleDbParameter("@zkratka_apl", OleDbType.VarChar)).Value = zkratkaAplikace;
                        using (OleDbDataReader reader = commSelect.ExecuteReader()) {
                            // Each code is stored as reader[0].ToString(). The Contains check
                            // keeps the list unique even beyond the query's DISTINCT.
                            while (reader.Read())
                                if (!pridelenaOpravneni.Contains(reader[0].ToString()))
                                    pridelenaOpravneni.Add(reader[0].ToString());
                        }
                    }
                    conn.Close();

                }
                catch (Exception ex) {
                    throw new Exception("Nastala chyba při načítání přidělených oprávnění:\r\n" + ex.Message, ex);
                }
        }
        public bool DejPrideleneOpravneni(string kodOpravneni) {
            bool result = false;
            // Only the argument is trimmed, and the match is case-sensitive. For example, " ABC "
            // matches a stored "ABC", while a blank argument returns false.
            if (kodOpravneni.Trim().Length > 0 && inicialized)
                result = pridelenaOpravneni.Contains(kodOpravneni.Trim());
            return result;
        }
    }
}
