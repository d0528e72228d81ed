/*
 * Declares the dual COM interface that Connector implements, giving each of its methods a fixed
 * DispId from 1 to 14 so late-bound callers can invoke them by number. Its Guid equals the
 * InterfaceId constant in Connector, so the two must change together. The methods take record IDs,
 * ID arrays or a login. They open modal forms, change monitoring links or return an EStavIsir
 * status.
 */
using Syvafen.Fenix.IRE.Business;
using Syvafen.Fenix.IRE.UI;
using Syvafen.Fenix.SpolecneKlient;
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Syvafen.Fenix.IRE.Connector
{
    public partial class Connector
    {
        /// <summary>
        /// InterfaceIsDual exposes these methods through both IDispatch and an early-bound vtable,
        /// so reordering members or renumbering a DispId breaks compiled clients.
        /// </summary>
        [ComVisible(true), InterfaceType(ComInterfaceType.InterfaceIsDual)]
        [Guid("92f4eb9e-c73e-4861-af1a-e71d3032124e")]
        public interface _Connector
        {
            #region viz classfile_Connector_IRE.cs
            [DispId(1)]
            void ZobrazZaznamySubjektu(string icoSubjektu, string rcSubjektu, string nazevSubjektu);

            [DispId(2)]
            bool Initialize(string vgConnect, string vAppName, string vUserName);

            [DispId(3)]
            void ZobrazDetailEkSubjektu(int idEkSubjektu);

            [DispId(4)]
            void ZobrazDetailPlatcePohledavek(int idPlatcePohledavek);

            /// <summary>
            /// Returns NEZJIŠTĚNO when the connector is not initialized or the ID finds no record.
            /// </summary>
            [DispId(5)]
            EStavIsir AktualizujStavEksubu(int idEkSubjektu);

            [DispId(6)]
            EStavIsir AktualizujStavPlatcePohledavek(int idPlatcePohledavek);

            /// <summary>
            /// The implementation only reads the array passed by ref and never assigns a new one to
            /// it.
            /// </summary>
            [DispId(7)]
            bool PridejPlatcePohledavekDoSledSubjektu(ref int[] poleIdPlatcuPohledavek, int[] poleIdPredplatitelu);

            [DispId(8)]
            bool PridejPlatcePohledavekDoSledSubjektuProLogin(ref int[] poleIdPlatcuPohledavek, string loginUzivateleFenix);

            [DispId(9)]
            bool OdeberPlatcePohledavekZeSledSubjektuProLogin(ref int[] poleIdPlatcuPohledavek, string loginUzivateleFenix);

            /// <summary>
            /// A null or empty array makes the implementation do nothing.
            /// </summary>
            [DispId(10)]
            void OveritHromadnePlatcePohledavek(ref int[] poleIdPlatcuPohledavek);  // zde používat jen plátce pohledávek

            [DispId(11)]
            int[] VyberPredplatitele();

            [DispId(12)]
            int ZalozPredplatiteleProLogin(string loginUzivateleFenix);

            [DispId(13)]
            void SpravovatPredplatiteleProLogin(string loginUzivatele);

            [DispId(14)]
            bool ZkontrolujExistenciPredplatiteleProLogin(string loginUzivateleFenix);
            #endregion
        }
    }
}
