/*
 * Turns CMSlucPole records into SlucPole objects, whose id and name are set once at construction,
 * and keeps them in a list searched by id. Lookups take the first match, so with duplicate ids the
 * item added earliest wins.
 */
using System.Collections.Generic;
using System.Linq;

namespace Syvafen.Fenix.RtfGenerator
{
    public sealed class ColSlucPole : List<SlucPole> {
        public string GetNazevById(int idSlucPole) {
            SlucPole obj = this.FirstOrDefault(i => i.IdSlucPole == idSlucPole);
            if (obj != null) {
                return obj.Nazev;
            }

            // An unknown id gives an empty string rather than null.
            return string.Empty;
        }

        public SlucPole GetObjById(int idSlucPole) {
            // Returns null when no item has this id.
            return this.FirstOrDefault(i => i.IdSlucPole == idSlucPole);
        }
    }

    public sealed class SlucPole {
        public int IdSlucPole { get; private set; }

        public string Nazev { get; private set; }

        private void naplnit(CMSlucPole Data) {
            IdSlucPole = Data.IdSlucPole;

            Nazev = Data.Nazev;
        }

        public SlucPole(CMSlucPole data) {
            this.naplnit(data);
        }
    }
}
