/*
 * Holds the name/value pairs that UiGenerator.Nahrad substitutes into an RTF template, where each
 * name is sought in the text as backslash, name, backslash. Each item is immutable once built and
 * may also carry a formatting flag.
 */
using System.Collections.Generic;
using System.Linq;

namespace Syvafen.Fenix.RtfGenerator {
    public sealed class ColPolozkaSlucovaciPole : List<PolozkaSlucovaciPole> {
        public void Add(string nazev, string hodnota) {
            this.Add(new PolozkaSlucovaciPole(nazev, hodnota));
        }

        public void Add(string nazev, string hodnota, bool keepOwnFormating) {
            this.Add(new PolozkaSlucovaciPole(nazev, hodnota, keepOwnFormating));
        }

        public PolozkaSlucovaciPole GetItem(string nazev) {
            // Only the first item with an equal name is returned, or null when none matches.
            return this.FirstOrDefault(i => i.Nazev == nazev);
        }

        public PolozkaSlucovaciPole GetItem(int index) {
            return this[index];
        }

        public void NaplnitVse() {
            // Adds a pair with empty name and value; NahradPole then searches for two adjacent
            // backslashes and removes them.
            Add(string.Empty, string.Empty);
        }

    }

    public sealed class PolozkaSlucovaciPole {
        public string Nazev { get; private set; }

        public string Hodnota { get; private set; }

        public bool KeepOwnFormating {get;private set;}

        /// <summary>
        /// KeepOwnFormating stays false with this constructor.
        /// </summary>
        public PolozkaSlucovaciPole(string nazev, string hodnota) {
            Nazev = nazev;
            Hodnota = hodnota;
        }

        public PolozkaSlucovaciPole(string nazev, string hodnota,bool keepOwnFormating)
        {
            Nazev = nazev;
            Hodnota = hodnota;
            KeepOwnFormating = keepOwnFormating;
        }
    }

}
