namespace Syvafen.Fenix.OOU.Business.DB {
    public partial class DtmMajitelKonfig {
        /// <summary> Typ subjektu majitele (oou_cis_typ_subjektu.id) </summary>
        public enum EnTypSubjektu {
            Spravce = 1,
            Zpracovatel = 2
        }
    }
}
