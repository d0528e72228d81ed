/*
 * Plain data record whose id and name fields are copied by the SlucPole constructor.
 */
namespace Syvafen.Fenix.RtfGenerator
{
    public class CMSlucPole {
        public int IdSlucPole;
        public string Nazev;
        public string popis;

        public CMSlucPole() { }
    }
}
