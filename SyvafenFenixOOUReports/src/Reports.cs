/*
 * Builds the data for a printed agenda sheet and hands it to an RTF print. UkazAgendovyListRTF
 * first loads the selected agenda sheet into a fresh DtsAgendoveListy dataset. Each Dej* helper
 * then turns one part of that dataset, or of the owner's configuration, into a block of text with
 * one entry per line. PridejSlucPole registers each block as a named merge field with its value.
 * Finally, Tisk prints the "AgendovyList" report on A4 portrait. The helpers only read tables that
 * the loading step has filled, so that step must run first.
 */
using System;
using System.Linq;
using System.Text;
using System.IO;
using System.Reflection;
using Syvafen.Fenix.RtfGenerator;
using Syvafen.Fenix.OOU.Business.DB;

namespace Syvafen.Fenix.OOU.Reports
{
	public class Reports
	{
		#region Konstanty

		/// <summary>
		/// Each constant is passed to PridejSlucPole as a merge-field name, and that name becomes
		/// the key of the value item built there.
		/// </summary>
		private const string constGdprAgenda = "GDPR_Agenda";

		private const string constGdprSpravce = "GDPR_Spravce";
		
		private const string constGdprZpracovatel = "GDPR_Zpracovatel";

		private const string constGdprSezOpravnenostZpracovani = "GDPR_Sez_opravnenost_zpracovani";

		private const string constGdprSezUcelZpracovani = "GDPR_Sez_ucel_zpracovani";

		private const string constGdprSezOuRozsah = "GDPR_Sez_OU_v_rozsahu";

		private const string constGdprSezOuZvlastni = "GDPR_Sez_OU_zvlastni";

		private const string constGdprSezOuRozsudek = "GDPR_Sez_OU_rozsudek";

		private const string constGdprSezKategorieOuZamestnance = "GDPR_Sez_kategorie_OU_zamestnance";

		private const string constGdprSezkategorieOuObcana = "GDPR_Sez_kategorie_OU_obcana";
		
		private const string constGdprDobaArchivace = "GDPR_Doba_archivace";

		private const string constGdprSezZdrojDat = "GDPR_Sez_zdroj_dat";

		private const string constGdprSezPrijemciDat = "GDPR_Sez_prijemci_dat";

		private const string constGdprSezListinnaPodoba = "GDPR_Sez_listinna_podoba";
		#endregion

		/// <summary>
		/// Enum. obsahující typy slučovacích polí
		/// </summary>
		internal enum enPoradiSlucPoli { GDPR_Agenda = 1, GDPR_Spravce = 10, GDPR_Zpracovatel = 20, GDPR_Sez_opravnenost_zpracovani = 30, GDPR_Sez_ucel_zpracovani = 40,
			/// <summary>
			/// These values are passed as IdSlucPole and rise in the same order in which
			/// UkazAgendovyListRTF adds the fields.
			/// </summary>
			GDPR_Sez_OU_v_rozsahu=51, GDPR_Sez_OU_zvlastni=52, GDPR_Sez_OU_rozsudek=53, GDPR_Sez_kategorie_OU_zamestnance=54, GDPR_Sez_kategorie_OU_obcana=55, 
			GDPR_Doba_archivace=60, GDPR_Sez_zdroj_dat=70, GDPR_Sez_prijemci_dat=80, GDPR_Sez_listina_podoba=90 };

        /// <summary>
        /// Collects every section's text for the agenda sheet in row and prints it. The controllers
        /// and owner are supplied as rowMajitel. Any exception from loading or printing is rethrown
        /// to the caller.
        /// </summary>
        public static void UkazAgendovyListRTF(DtsMajitelKonfig.MajitelSubjektZmenaRow rowMajitel, DtsAgendoveListy.AgendoveListyRow row, string prefixApl)
        {

            // The directory that holds the running assembly, with a directory separator appended
            // to the end.
            string cestaRequest = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + Path.DirectorySeparatorChar; //cesta aplikace
            string rychlyTiskNazev = "AgendovyList";                                                             //název aplikace pro tisk - pro načtení šablony sestavy
            try
            {
               //dataset
                DtsAgendoveListy dts = new DtsAgendoveListy();

                //nový tisk
                ColSlucPole colSlucPole = new ColSlucPole();

                //nová požozka tisku
                ColPolozkaSlucovaciPole colPolozkaSlucPole = new ColPolozkaSlucovaciPole();

                //doplnění polí formátem šablony sestavy
                DejDataAL(row, dts, out string aplikace);
                // The DejDataAL call just above fills dts. Every later helper that takes dts only
                // reads the tables loaded there, so that call must stay before them.
                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Agenda, constGdprAgenda, string.Empty, aplikace, colSlucPole, colPolozkaSlucPole);

                // When rowMajitel is null, both out values come back as empty strings. The
                // controller and processor fields are still added, but with no text.
                DejSpravceZpracovatele(rowMajitel, row, out string spravce, out string zpracovatel);
                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Spravce, constGdprSpravce, string.Empty, spravce, colSlucPole, colPolozkaSlucPole);
                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Zpracovatel, constGdprZpracovatel, string.Empty, zpracovatel, colSlucPole, colPolozkaSlucPole);

                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_opravnenost_zpracovani, constGdprSezOpravnenostZpracovani, string.Empty, DejOpravnenostZpracovani(dts), colSlucPole, colPolozkaSlucPole);
                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_ucel_zpracovani, constGdprSezUcelZpracovani, string.Empty, DejUcelZpracovani(dts), colSlucPole, colPolozkaSlucPole);

				PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_OU_v_rozsahu, constGdprSezOuRozsah, string.Empty, DejKategorieOuAtributAgenda(dts), colSlucPole, colPolozkaSlucPole);
				PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_OU_zvlastni, constGdprSezOuZvlastni, string.Empty, DejOuZvlastni(dts), colSlucPole, colPolozkaSlucPole);
                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_OU_rozsudek, constGdprSezOuRozsudek, string.Empty, string.Empty, colSlucPole, colPolozkaSlucPole);
                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_kategorie_OU_zamestnance, constGdprSezKategorieOuZamestnance, string.Empty, DejKategorieOuRoleAgendaZamestnanec(dts), colSlucPole, colPolozkaSlucPole);
                PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_kategorie_OU_obcana, constGdprSezkategorieOuObcana, string.Empty, DejKategorieOuRoleAgendaObcan(dts), colSlucPole, colPolozkaSlucPole);

				PridejSlucPole((int)enPoradiSlucPoli.GDPR_Doba_archivace, constGdprDobaArchivace, string.Empty, DejDobuArchivace(dts), colSlucPole, colPolozkaSlucPole);

				PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_zdroj_dat, constGdprSezZdrojDat, string.Empty, DejZdrojDat(dts), colSlucPole, colPolozkaSlucPole);
				PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_prijemci_dat, constGdprSezPrijemciDat, string.Empty, DejPrijemceDat(dts), colSlucPole, colPolozkaSlucPole);
				PridejSlucPole((int)enPoradiSlucPoli.GDPR_Sez_listina_podoba, constGdprSezListinnaPodoba, string.Empty, DejListinnaPodoba(dts), colSlucPole, colPolozkaSlucPole);

				//tisk
				Tisk tisk = new Tisk(colPolozkaSlucPole);
                // Tisk gets only the value items built by PridejSlucPole, paired with the report
                // name and the directory of the running assembly.
                tisk.TiskSestavy(cestaRequest, rychlyTiskNazev, EnFormatPapiru.eA4NaVysku, true);
			}
            catch (Exception e)
            {
                throw;
            }
        }

		#region Zataženi dat k daným sekcím

		/// <summary>
		/// Builds one line for each checked archive row: popis, five spaces, then doba_archivace
		/// and skart_znak with nothing between them. For example, popis "X", doba "10" and znak "A"
		/// give "X     10A". If no row is checked, the result is an empty string.
		/// </summary>
		private static string DejDobuArchivace(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var aglistArchivace in dts.ArchivaceAgenda)
			{
				if (aglistArchivace.check_aglist)
				{
					cetezec.Append(aglistArchivace.popis);
					cetezec.Append("     ");
					cetezec.Append(aglistArchivace.doba_archivace);
					cetezec.Append(aglistArchivace.skart_znak);
					cetezec.Append(Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Lists the names of the checked paper-form rows, one per line. If none are checked, the
		/// result is empty.
		/// </summary>
		private static string DejListinnaPodoba(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var aglistPodoba in dts.CisListinnaPodobaOuAgenda)
			{
				if (aglistPodoba.check_aglist)
				{
					cetezec.Append(aglistPodoba.nazev + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		
		/// <summary>
		/// Loads the subjects of every owner into a new dataset. Controllers and processors are
		/// sorted by id_typ_subjektu into two texts, with one line each in the form name (ico)
		/// address.
		/// </summary>
		private static void DejSpravceZpracovatele(out string spravce, out string zpracovatel)
		{
			//spravce
			StringBuilder cetezec = new StringBuilder();

			DtsMajitelKonfig dts = new DtsMajitelKonfig();
			DtmMajitelKonfig dtm = new DtmMajitelKonfig();
			dtm.NactiPrehledMajiteluSubjektu(dts);

			foreach (var majitel in dts.Subjekty)
			{
				if(majitel.id_typ_subjektu == (int) DtmMajitelKonfig.EnTypSubjektu.Spravce)
				{
					cetezec.Append(majitel.jeden_subjekt_nazev + " (" + majitel.jeden_subjekt_ico +") " + majitel.jeden_subjekt_adresa + Environment.NewLine);
				}
			}

			spravce = cetezec.ToString();
            // The same builder is reused, so it must be cleared here. Otherwise the processor text
            // would start with the controller lines.
            cetezec.Clear();
			foreach (var majitel in dts.Subjekty)
			{
				if (majitel.id_typ_subjektu == (int)DtmMajitelKonfig.EnTypSubjektu.Zpracovatel)
				{
					cetezec.Append(majitel.jeden_subjekt_nazev + " (" + majitel.jeden_subjekt_ico + ") " + majitel.jeden_subjekt_adresa + Environment.NewLine);
				}
			}

			zpracovatel = cetezec.ToString();
		}

		/// <summary>
		/// Loads the agenda-sheet configuration of the selected owner. It finds the sheet whose
		/// prefix_modulu equals that of row, then lists that sheet's controllers and processors
		/// separately, one line each in the form name (ico) address.
		/// </summary>
		private static void DejSpravceZpracovatele(DtsMajitelKonfig.MajitelSubjektZmenaRow vybranyMajitel, DtsAgendoveListy.AgendoveListyRow row, out string spravce, out string zpracovatel)
        {
			//spravce
			StringBuilder cetezec = new StringBuilder();
			DtsAgendoveListyKonfig dts = new DtsAgendoveListyKonfig();
			DtmAgendoveListyKonfig dtm = new DtmAgendoveListyKonfig();

			if (vybranyMajitel != null)
			{
				dtm.NactiAgendoveListy(dts, vybranyMajitel);

				//vybrané agenda
				int idAgendovyListAgenda = -1;
				foreach (var agendovylist in dts.AgendoveListy)
				{
					if (agendovylist.prefix_modulu == row.prefix_modulu)
					{
						// Only the first sheet with a matching prefix is used. If none matches,
						// the id stays -1 and only subject rows with that id would be listed.
						idAgendovyListAgenda = agendovylist.IdAgendovyList; break;
					}
				}

				foreach (var subjekty in dts.SubjektyAgenda)
				{
					if (subjekty.id_agendovy_list == idAgendovyListAgenda && subjekty.id_typ_subjektu == (int)DtmMajitelKonfig.EnTypSubjektu.Spravce)
					{
						cetezec.Append(subjekty.jeden_subjekt_nazev + " (" + subjekty.jeden_subjekt_ico + ") " + subjekty.jeden_subjekt_adresa + Environment.NewLine);
					}
				}

				spravce = cetezec.ToString();
				cetezec.Clear();
				foreach (var subjekty in dts.SubjektyAgenda)
				{
					if (subjekty.id_agendovy_list == idAgendovyListAgenda && subjekty.id_typ_subjektu == (int)DtmMajitelKonfig.EnTypSubjektu.Zpracovatel)
					{
						cetezec.Append(subjekty.jeden_subjekt_nazev + " (" + subjekty.jeden_subjekt_ico + ") " + subjekty.jeden_subjekt_adresa + Environment.NewLine);
					}
				}

				zpracovatel = cetezec.ToString();
			}
			else
			{
				spravce = string.Empty;
				zpracovatel = string.Empty;
			}
        }

		/// <summary>
		/// Lists the checked data recipients, one per line, as nazev followed by " - popis" when
		/// popis is not null. For example, "Bank - payments", or just "Bank" when popis is null.
		/// </summary>
		private static string DejPrijemceDat(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var zdroj in dts.CisPrijemceDatAgenda)
			{
				if (zdroj.check_aglist)
				{
					cetezec.Append(zdroj.nazev + (zdroj.IspopisNull()?"":  " - " + zdroj.popis) + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Builds the data sources in the same way as the recipients: nazev, plus " - popis" when
		/// popis is present, one line per checked row.
		/// </summary>
		private static string DejZdrojDat(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var zdroj in dts.CisZdrojDatAgenda)
			{
				if (zdroj.check_aglist)
				{
					cetezec.Append(zdroj.nazev + (zdroj.IspopisNull() ? "" : " - " + zdroj.popis) + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Fills dts with the editing data of the sheet in row. It returns aplikace as
		/// prefix_modulu joined to nazev_AL by " - ", and also returns doba_archivace from row.
		/// </summary>
		private static void DejDataAL(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy dts, out string aplikace, out string dobaArchivace)
		{
			DtmAgendoveListy dtm = new DtmAgendoveListy();
			dtm.NactiDataEditaceAgendovehoListu(row, dts);
			aplikace = row.prefix_modulu + " - " + row.nazev_AL;
			dobaArchivace = row.doba_archivace;
		}
		/// <summary>
		/// Fills dts for the sheet in row and returns aplikace as prefix_modulu + " - " + nazev_AL.
		/// For example, "ABC" and "Wages" give "ABC - Wages".
		/// </summary>
		private static void DejDataAL(DtsAgendoveListy.AgendoveListyRow row, DtsAgendoveListy dts, out string aplikace)
		{
			DtmAgendoveListy dtm = new DtmAgendoveListy();
			dtm.NactiDataEditaceAgendovehoListu(row, dts);
			aplikace = row.prefix_modulu + " - " + row.nazev_AL;
		}

		/// <summary>
		/// Lists the checked role rows where je_z_pohledu_obcana is false. Together with the
		/// citizen list, these two cover every checked row in CisSuRoleAgenda.
		/// </summary>
		private static string DejKategorieOuRoleAgendaZamestnanec(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var suRole in dts.CisSuRoleAgenda)
			{
				if (suRole.check_aglist && suRole.je_z_pohledu_obcana == false)
				{
					cetezec.Append(suRole.nazev + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Lists the checked role rows where je_z_pohledu_obcana is true, one name per line.
		/// </summary>
		private static string DejKategorieOuRoleAgendaObcan(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var suRole in dts.CisSuRoleAgenda)
			{
                if (suRole.check_aglist && suRole.je_z_pohledu_obcana==true)
				{
					cetezec.Append(suRole.nazev + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Lists the names of the checked personal-data attribute categories, one per line. If none
		/// are checked, the result is empty.
		/// </summary>
		private static string DejKategorieOuAtributAgenda(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var atributAgenda in dts.CisKategorieOuAtributAgenda)
			{
				if (atributAgenda.check_aglist)
				{
					cetezec.Append(atributAgenda.nazev + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Lists the names of the checked rows from CisKategorieOuZvlastniAgenda, one per line.
		/// </summary>
		private static string DejOuZvlastni(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var ouZvlastni in dts.CisKategorieOuZvlastniAgenda)
			{
				if (ouZvlastni.check_aglist)
				{
					cetezec.Append(ouZvlastni.nazev + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Lists the names of the checked processing-purpose rows, one per line.
		/// </summary>
		private static string DejUcelZpracovani(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var ucel in dts.CisUcelZpracovaniAgenda)
			{
				if (ucel.check_aglist)
				{
					cetezec.Append(ucel.nazev + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		/// <summary>
		/// Lists the names of the checked rows from CisOpravnenostZpracovaniAgenda, one per line.
		/// </summary>
		private static string DejOpravnenostZpracovani(DtsAgendoveListy dts)
		{
			StringBuilder cetezec = new StringBuilder();
			foreach (var opravnenost in dts.CisOpravnenostZpracovaniAgenda)
			{
				if (opravnenost.check_aglist)
				{
					cetezec.Append(opravnenost.nazev + Environment.NewLine);
				}
			}

			return cetezec.ToString();
		}

		#endregion

		/// <summary>
		/// Přidá slučovací pole tisku
		/// </summary>
		/// <param name="idPoradi"></param>
		/// <param name="nazevSlucPole"></param>
		/// <param name="popisSlucPole"></param>
		/// <param name="valueSlucPole"></param>
		/// <param name="colSlucPole"></param>
		/// <param name="colPolozkaSlucPole"></param>
		private static void PridejSlucPole(int idPoradi, string nazevSlucPole, string popisSlucPole, string valueSlucPole, ColSlucPole colSlucPole, ColPolozkaSlucovaciPole colPolozkaSlucPole)
		{
			//doplnění kolekce tisku o slučovací pole
			SlucPole sluc = new SlucPole(new CMSlucPole() { IdSlucPole = idPoradi, Nazev = nazevSlucPole, popis = popisSlucPole });
			// The field is added only when Contains reports it as absent. What counts as equal
			// depends on how SlucPole compares.
			if (!colSlucPole.Contains(sluc)) { colSlucPole.Add(sluc); }

			//doplnění kolekce tisku o pole šablony
			PolozkaSlucovaciPole polozkaSlucPole = new PolozkaSlucovaciPole(sluc.Nazev, valueSlucPole);
			// Pairs the field name with its text. This item collection is what UkazAgendovyListRTF
			// passes to Tisk for printing.
			if (!colPolozkaSlucPole.Contains(polozkaSlucPole)) { colPolozkaSlucPole.Add(polozkaSlucPole); }
		}
	}
}
