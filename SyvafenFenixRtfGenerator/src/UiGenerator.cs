/*
 * Merges a template inside a hidden WinForms RichTextBox: markers written as \Name\ are replaced
 * by values, then conditional blocks introduced by \IF and \VIF are resolved, then lines between
 * \CIS | and a closing |\ are numbered. LoadFile must come before Nahrad, and SaveFileToTemp
 * afterwards adds A4 paper size and 5 mm margins to the RTF header. A second RichTextBox is a
 * scratch buffer for inserting other RTF documents at markers or at the end. All searches run on
 * the displayed text, so markers must appear there as plain characters.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;

using System.Windows.Forms;
using System.Drawing;

namespace Syvafen.Fenix.RtfGenerator {
    internal class UiGenerator : IDisposable {
        /// <summary>
        /// Every marker is built from this backslash: a field X is sought as \X\, conditions start
        /// with \IF or \VIF, numbered blocks with \CIS | and end with |\.
        /// </summary>
        private const char chrOddelovac = '\\'; //Oddělovač mezi jménem pole a polem
        /// <summary>
        /// The document being merged; all positions used below are indexes into its plain text,
        /// where a line break is a single newline.
        /// </summary>
        private RichTextBox rtfText = new RichTextBox();
        /// <summary>
        /// Scratch control: the VlozStream overloads load an RTF into it, copy all of it into
        /// rtfText and clear it.
        /// </summary>
        internal RichTextBox rtfPom = new RichTextBox();

        //Pole pro práci s IF KONEC IF
        private readonly string[] chrOddelovacePodminky = new string[] { "IF", "{", "}", "VIF", "[", "]" };

        //Oddělovač pro číslování
        private readonly string[] strOddelovaceCislovani = new string[] { "CIS", "|" };

        //Pole se seznamem vkládaných souborů
        private readonly string[,] strVlozeneSoubory = new string[,]
                                                           { { "hlav_001","Hlavicka1","Hlavička 1. část"},
                                                          {"hlav_002","Hlavicka2","Hlavička 2. část"},
                                                          {"pati_001","Paticka1","Patička 1. část"},
                                                          {"pati_002","Paticka2","Patička 2. část"},
                                                          {"pati_003","Paticka3","Patička 3. část"},
                                                          {"pati_004","Paticka4","Patička 4. část"},
                                                          {"pati_005","Paticka5","Patička 5. část"},
                                                          {"pati_006","Paticka6","Patička 6. část"},
                                                          {"pati_007","Paticka7","Patička 7. část"},
                                                          {"pati_008","Paticka8","Patička 8. část"},
                                                          {"pouc_001","Pouceni1","Poučení 1. část"},
                                                          {"pouc_002","Pouceni2","Poučení 2. část"},
                                                          {"pouc_003","Pouceni3","Poučení 3. část"},
                                                          {"pouc_004","Pouceni4","Poučení pro výrok"},
                                                          {"upozorneni_001","Upozorneni1","Upozornění"},
                                                          {"upozorneni_002","Upozorneni2","Upozornění 2. část"},
                                                          {"upozorneni_003","Upozorneni3","Upozornění 3. část"}
                                                          };
        /// <summary>
        /// SaveFileToTemp inserts page setup right after this anchor, so the inserted text needs no
        /// leading backslash and ends with one to start the next control word.
        /// </summary>
        private readonly string fZacatekHlavicky = @"\ansi\";        

        #region Properties
        /// <summary>
        /// Hands out the array itself, so a caller can change its cells.
        /// </summary>
        public string[,] VlozeneSoubory {
            get { return strVlozeneSoubory; }
        }

        public char ZnakOddelovac {
            get { return chrOddelovac; }
        }
        #endregion Properties

        /// <summary>
        /// Passing false means conditions and numbering are always resolved after the fields on
        /// this path.
        /// </summary>
        public void Nahrad(ColPolozkaSlucovaciPole colSlucovaciPole) {
            Nahrad(colSlucovaciPole, false);
        }        

        /// <summary>
        /// Provede nahrazeni vsech poli, je treba jmeno a hodnota pole. Z ostatnich parametru se definuje format
        /// </summary>
        private void Nahrad(ColPolozkaSlucovaciPole sezSlucovaciPole, bool bezPodminek) {

            // Fields go first so conditions and numbered blocks see substituted values, e.g.
            // \IF\Stav\=A{...}{...}\ compares the value of Stav with A.
            foreach (PolozkaSlucovaciPole slucPole in sezSlucovaciPole) {
                NahradPole(slucPole);
            }

            //Prohledání na vlastní kód pro naplnění doplňujících informací
            if (bezPodminek == false) {
                // The condition table is read in triples of keyword, opening character, closing
                // character, so IF is resolved with braces before VIF with square brackets.
                for (int i = 0; i < chrOddelovacePodminky.Length; i += 3) {
                    NahradPodminky(Convert.ToChar(chrOddelovacePodminky[i + 1]), Convert.ToChar(chrOddelovacePodminky[i + 2]), chrOddelovacePodminky[i]);
                }

                // Numbering runs last, so it counts only lines that survived the condition pass.
                Ocisluj();
            }

        }

        public void LoadFile(string Soubor) {
            FileStream fInput = System.IO.File.Open(Soubor, FileMode.Open, FileAccess.Read, FileShare.Read);
            rtfText.LoadFile(fInput, RichTextBoxStreamType.RichText);
            fInput.Close();
        }

        public string SaveFileToTemp(string NazevDokument, EnFormatPapiru FormatPapiru) {

            StreamWriter objOut = null;
            string strOut;
            string strNazevSouboru = Path.GetTempPath() + "\\" + NazevDokument;

            try {
                objOut = new StreamWriter(strNazevSouboru, false);
                strOut = rtfText.Rtf;

                string strNovyZac = string.Empty;
                // Sizes are in twips: 11906 by 16838 is A4 (210 by 297 mm); landscape swaps them
                // and adds the landscape flag, while any other value leaves only the margins.
                switch (FormatPapiru) {
                    case EnFormatPapiru.eA4NaSirku:
                        //šířka A4 papíru
                        strNovyZac = @"paperw" + 16838.ToString() + @"\paperh" + 11906.ToString() + @"\landscape" + @"\";
                        break;
                    case EnFormatPapiru.eA4NaVysku:
                        //výška A4 papíru
                        strNovyZac = @"paperw" + 11906.ToString() + @"\paperh" + 16838.ToString() + @"\";
                        break;

                }
                
                // Index just past \ansi\, e.g. an anchor at index 6 gives 12.
                int iPozice = strOut.IndexOf(fZacatekHlavicky) + fZacatekHlavicky.Length;
                // For portrait the header gains
                // paperw11906\paperh16838\margl284\margr284\margt284\margb284\ with 284 twips
                // being 5 mm.
                strOut = strOut.Insert(iPozice, strNovyZac + @"margl" + MilimetersToTwips(5).ToString() + @"\margr" + MilimetersToTwips(5).ToString() + @"\margt" + MilimetersToTwips(5).ToString() + @"\margb" + MilimetersToTwips(5).ToString() + @"\");
                // The RTF view kind changes from normal (4) to page layout (1) for the program
                // that opens the file.
                strOut = strOut.Replace(@"\viewkind4", @"\viewkind1");
                objOut.Write(strOut);
                objOut.Flush();
                return strNazevSouboru;
            }
            catch (Exception exc) {
                // Any failure is rethrown with the file name and the original as inner exception;
                // Tisk shows it in a message box.
                throw new Exception("Uložení souboru '" + strNazevSouboru + "' se nezdařilo.", exc);
            }
            finally {
                // The writer is closed on success and failure, so the file can be opened or
                // deleted later.
                if (objOut != null) {
                    objOut.Close();
                }

            }
        }


        /// <summary>
        /// Escapes each character as an RTF hex escape, e.g. A becomes \'41; Convert.ToByte throws
        /// for characters above 255.
        /// </summary>
        private string PrevedProRTF(string Co) {
            string strOut = string.Empty;
            string strText = Co;

            for (int i = 0; i < strText.Length; i++) {
                char chr = strText[i];
                strOut = strOut + @"\'" + BitConverter.ToString(new byte[] { Convert.ToByte(chr) });
            }

            return strOut;
        }

        public void VlozSoubor(string NazevPole, string Soubor) {
            FileStream fsPom = File.Open(Soubor, FileMode.Open, FileAccess.Read);
            VlozStream(NazevPole, fsPom);
            fsPom.Close();
        }

        public void VlozSoubor(string Soubor) {
            FileStream fsPom = File.Open(Soubor, FileMode.Open, FileAccess.Read);
            VlozStream(fsPom);
            fsPom.Close();
        }

        /// <summary>
        /// The stream is rewound first, so one just written can be passed as it is.
        /// </summary>
        public void VlozStream(string NazevPole, Stream Data) {
            string Locate2Replace = "\\" + NazevPole + "\\";
            Data.Seek(0, SeekOrigin.Begin);
            RichTextBox Pom = rtfPom;
            Pom.LoadFile(Data, RichTextBoxStreamType.RichText);
            Pom.Select(0, Pom.Rtf.Length);
            while (true) {
                // Find selects a match when one exists; once none is left the selection no longer
                // equals the marker and the loop stops, so every occurrence is replaced, one per
                // pass.
                this.rtfText.Find(Locate2Replace, RichTextBoxFinds.None);
                if (!(this.rtfText.SelectedText == Locate2Replace)) {
                    break;
                }
                else {
                    this.rtfText.SelectedRtf = this.rtfPom.SelectedRtf;
                }
            }
            Pom.Select(0, 0);
            Pom.Clear();
        }

        //** Vloží soubor RTF, který se má vložit na konec combodokumentu (komentář, text vyrokovky)
        public void VlozStream(Stream data) {
            // Unlike the marker overload this one does not rewind, so the stream must already be
            // at its start.
            RichTextBox Pom = rtfPom;
            Pom.LoadFile(data, RichTextBoxStreamType.RichText);
            Pom.Select(0, Pom.Rtf.Length);
            // The RTF string is longer than the text, so this puts the caret at the end of the
            // text.
            this.rtfText.Select(this.rtfText.Rtf.Length, 0);
            this.rtfText.SelectedRtf = this.rtfPom.SelectedRtf;
            Pom.Clear();
        }

        /// <summary>
        /// Replaces every occurrence of the marker with the value as plain text, one per pass, each
        /// search starting from the beginning.
        /// </summary>
        private void NahradPole(PolozkaSlucovaciPole polozka) {
            string strNazevPole; //Slucovaci pole v textu
            string strHodnotaPole; //Nahrazovana hodnota

            strNazevPole = polozka.Nazev;
            strHodnotaPole = polozka.Hodnota;

            // A null value is treated as empty, so the marker is simply removed.
            if (strHodnotaPole == null) {
                strHodnotaPole = "";
            }

            string stNazevPoleHledani = chrOddelovac + strNazevPole + chrOddelovac; //hledaný výraz

            while (true) {
                try {                    
                    RichTextBox myRTB = this.rtfText;

                    Font fontOld;
                    Color colorOld;                    

                    int startIndex = myRTB.Find(stNazevPoleHledani);

                    if (startIndex > -1) {
                        myRTB.Select(startIndex, stNazevPoleHledani.Length);
                        fontOld = myRTB.SelectionFont;
                        colorOld = myRTB.SelectionColor;                        

                        myRTB.SelectedText = strHodnotaPole;
                        // Selects the inserted value; for an empty value this is an empty
                        // selection, the only case OdstranPrazdnyRadek acts on.
                        myRTB.Select(startIndex, strHodnotaPole.Length);
                       
                        #region //**+ Odstranění prázdného řádku při nenapleném poli
                        //**+ Odstranění prázdného řádku při nenapleném poli

                        OdstranPrazdnyRadek();

                        #endregion
                    }
                    else {
                        myRTB.Select(0, 0);
                        break;
                    }                    
                }
                catch (Exception ex) {
                    this.rtfText.Select(0, 0);

                    throw ex;
                }
            }
        }

        /// <summary>
        /// Resolves each construct keyword expr{true text}{false text}\ with the given brackets by
        /// keeping only the chosen block's RTF, e.g. \IFA=A{ano}{ne}\ becomes ano and
        /// \IFA=B{ano}{ne}\ becomes ne.
        /// </summary>
        private void NahradPodminky(char chrZacatekPodminky, char chrKonecPodminky, string Zacatek) {

            string hledanyRetezec = chrOddelovac + Zacatek; //hledaný výraz

            // <> is tried before < and > so that a<>b is not split at its < sign.
            string[] operatory = new string[] { "<>", "=", "<", ">" }; //s tímto pořadím bacha !!!!!!!

            RichTextBox txtBl = this.rtfText;

            string vyraz, operand1, operand2, zvoleny;
            int dlzkaVyrazu, zacatek, pocatekPrepinace, konecPrepinace, pozaciatokBlok1, pozaciatokBlok2;
            double cislo1, cislo2;
            bool bolaZnaleznaPodmienyka;

            while (true) {
                try {
                    zacatek = txtBl.Find(hledanyRetezec, RichTextBoxFinds.None);
                    if (zacatek > -1) {

                        txtBl.Select(zacatek, hledanyRetezec.Length);
                        dlzkaVyrazu = txtBl.SelectionStart + txtBl.SelectionLength;
                        pocatekPrepinace = txtBl.Find(chrZacatekPodminky.ToString(), dlzkaVyrazu, RichTextBoxFinds.None); //index počátku přepínače
                        // The first closing character followed by a backslash ends the whole
                        // construct, so neither block may contain that pair.
                        konecPrepinace = txtBl.Find(chrKonecPodminky.ToString() + @"\", zacatek + 1, RichTextBoxFinds.None); //index konce přepínače
                        txtBl.Select(dlzkaVyrazu, pocatekPrepinace - dlzkaVyrazu); //region 1 IF TADY KONEC 1
                        // Only trailing whitespace is trimmed, so \IF A=A{...} compares " A" with
                        // "A" and is false.
                        vyraz = txtBl.SelectedText.TrimEnd();

                        int pozicaOperatora = 0;
                        string nazovOperatora = string.Empty;


                        foreach (string item in operatory) {
                            // With no operator the index stays -1 and Remove below throws, which
                            // the catch reports.
                            pozicaOperatora = vyraz.IndexOf(item);
                            if (pozicaOperatora > -1) {
                                nazovOperatora = item;
                                break;
                            }
                        }

                        operand1 = vyraz.Remove(pozicaOperatora, vyraz.Length - pozicaOperatora);
                        operand2 = vyraz.Remove(0, pozicaOperatora + nazovOperatora.Length);

                        bolaZnaleznaPodmienyka = false;

                        // = and <> compare the raw strings; < and > parse both sides as double in
                        // the current culture and give false if either side fails to parse.
                        switch (nazovOperatora) {
                            case "=":
                                bolaZnaleznaPodmienyka = operand1 == operand2;
                                break;
                            case "<>":
                                bolaZnaleznaPodmienyka = operand1 != operand2;
                                break;
                            case ">":
                                if (double.TryParse(operand1, out cislo1) && double.TryParse(operand2, out cislo2)) {
                                    bolaZnaleznaPodmienyka = cislo1 > cislo2;
                                }
                                break;
                            case "<":
                                if (double.TryParse(operand1, out cislo1) && double.TryParse(operand2, out cislo2)) {
                                    bolaZnaleznaPodmienyka = cislo1 < cislo2;
                                }
                                break;
                        }

                        // True keeps the block at the first opening character; false moves to the
                        // next opening character and keeps the second block.
                        if (bolaZnaleznaPodmienyka) {
                            //vyraz je pravdivy, zmaze sa druha cast
                            pozaciatokBlok1 = pocatekPrepinace;
                            pozaciatokBlok2 = txtBl.Find(chrKonecPodminky.ToString(), pozaciatokBlok1, RichTextBoxFinds.None);
                        }
                        else {
                            //Vyraz je nepravdivy,zmaze sa prva cast
                            pozaciatokBlok1 = txtBl.Find(chrZacatekPodminky.ToString(), pocatekPrepinace + 1, RichTextBoxFinds.None);
                            pozaciatokBlok2 = txtBl.Find(chrKonecPodminky.ToString(), pozaciatokBlok1, RichTextBoxFinds.None);
                        }


                        //** formatování textu

                        txtBl.Select(pozaciatokBlok1 + 3, 1);
                        // Fonts are sampled inside the chosen block and past the closing marker
                        // before the replacement shifts those positions.
                        Font fontPrepinaceZacatek = txtBl.SelectionFont;

                        txtBl.Select(konecPrepinace + 4, 1);
                        Font fontPrepinaceKonec = txtBl.SelectionFont;


                        // Selects the block without its brackets, e.g. positions 7 to 10 (ano) in
                        // \IFA=A{ano}{ne}\.
                        txtBl.Select(pozaciatokBlok1 + 1, pozaciatokBlok2 - (pozaciatokBlok1 + 1));
                        int dlzkaformatovanehoTextu = txtBl.SelectionLength;
                        zvoleny = txtBl.SelectedRtf;

                        // Replaces from the keyword's backslash through the closing character and
                        // its backslash, 16 characters in the example, with the chosen RTF.
                        txtBl.Select(zacatek, (konecPrepinace - zacatek + 2));
                        txtBl.SelectedRtf = zvoleny;

                        //** Vrácení fontu do původní podoby
                        if (dlzkaformatovanehoTextu > 0) {
                            // The sampled fonts are reapplied to two characters at the start of
                            // the inserted text and two right after it.
                            txtBl.Select(zacatek, 2);
                            txtBl.SelectionFont = fontPrepinaceZacatek;
                            txtBl.Select(zacatek + dlzkaformatovanehoTextu, 2);
                            txtBl.SelectionFont = fontPrepinaceKonec;
                        }
                        // An empty chosen block leaves a zero selection here for
                        // OdstranPrazdnyRadek.
                        txtBl.Select(zacatek, 0);

                        #region //**+ Odstranění prázdného řádku při nenapleném poli
                        //** Odstranění prázdného řádku při nenapleném poli

                        OdstranPrazdnyRadek();

                        #endregion

                    }
                    else {
                        txtBl.Select(0, 0);
                        break;
                    }
                }
                catch (Exception ex) {

                    // Any exception, such as an unmatched bracket giving a negative index, is
                    // reported and ends only this keyword's pass; later keywords and numbering
                    // still run.
                    MessageBox.Show("Chyba generování" + Environment.NewLine + Environment.NewLine + ex.ToString());

                    break;
                }
            }
        }

        /// <summary>
        /// Numbers the lines of each block written as \CIS | ... |\, restarting at 1 per block,
        /// e.g. X, \CIS |A, B, |\ on separate lines becomes X, 1. A, 2. B.
        /// </summary>
        private void Ocisluj() {
            int iCislo, iPozBloku, iPozCR, iPozKonceBloku;
            string strOddelovac = chrOddelovac + strOddelovaceCislovani[0] + " " + strOddelovaceCislovani[1];
            //Hledání oddelovačů
            RichTextBox myRTB = this.rtfText;

            iPozBloku = myRTB.Find(strOddelovac); //index prvního nálezu
            // A marker at index 0 or 1 ends the loop just as a missing one (-1) does.
            while (iPozBloku > 1) {
                iCislo = 1;
                myRTB.Select(iPozBloku, 6);
                myRTB.SelectedText = ""; //smazání bloku
                //select 1 znak před první vyskytnut
                myRTB.Select(myRTB.SelectionStart, 1);
                if (myRTB.SelectedText != Constants.vbLf) {
                    myRTB.Select(myRTB.SelectionStart, 0);
                    myRTB.SelectedText = iCislo.ToString() + ". ";
                    iCislo += 1;
                }
                //číslování v bloku
                while (true) {
                    iPozCR = myRTB.SelectionStart;
                    // The block ends at the next backslash, so its lines must not contain one;
                    // numbering continues only while a newline comes before it.
                    var n = myRTB.Find(Constants.vbLf, iPozCR, RichTextBoxFinds.None); //index dalšího nálezu na konec bloku
                    var n2 = myRTB.Find(chrOddelovac.ToString(), iPozCR, RichTextBoxFinds.None);
                    iPozKonceBloku = n2;
                    if (n > -1 && n < n2) {
                        myRTB.Select(n + 1, 1);
                        // Blank lines are skipped, and a line starting with |\ is the closing
                        // line.
                        if (myRTB.SelectedText != Constants.vbLf) {
                            myRTB.Select(n + 1, 2);
                            if (myRTB.SelectedText != strOddelovaceCislovani[1] + @"\") {
                                myRTB.Select(n + 1, 0);
                                myRTB.SelectedText = iCislo.ToString() + ". ";
                                iCislo += 1;
                            }
                            else {
                                myRTB.Select(n + 1, 0);
                            }
                        }
                    }
                    else {
                        break;
                    }
                }

                // Removes the closing backslash and the | before it.
                myRTB.Select(iPozKonceBloku - 1, 2);
                myRTB.SelectedText = ""; //odstranění oddělovače na konci bloku

                iPozBloku = myRTB.Find(strOddelovac, RichTextBoxFinds.None);
            }
        }

        public void ViewFileFromTemp(string NazevSouboru) {
            Tisk.ViewFile(Path.GetTempPath() + "\\" + NazevSouboru);
        }

        /// <summary>
        /// true replaces all attributes with ReadOnly alone; false clears only ReadOnly and keeps
        /// the rest.
        /// </summary>
        public void SetAtributes(string soubor, bool jenProCteni) {

            if (jenProCteni) {
                File.SetAttributes(soubor, FileAttributes.ReadOnly);
            }
            else {
                FileAttributes f = File.GetAttributes(soubor) & ~FileAttributes.ReadOnly;
                File.SetAttributes(soubor, f);
            }
        }

        public void Dispose() {
            rtfPom.Dispose();
            rtfPom = null;

            rtfText.Dispose();
            rtfText = null;
        }

        private int MilimetersToTwips(int Milimetry) {
            // Fixed factor of 56.7333 twips per millimetre, rounded: 5 mm gives 283.67, so 284.
            return (int)Math.Round((56.733333333333 * Milimetry), 0);
        }

        /// <summary>
        /// Pokud je vloženo pustý text a vloží se '\n\n', pak je třeba odstranit prázdný řádek
        /// </summary>
        private void OdstranPrazdnyRadek() {
            RichTextBox rtfText = this.rtfText;
            if (rtfText.SelectionLength == 0 && rtfText.SelectionStart > 0) {
                int iPoz = rtfText.SelectionStart;
                rtfText.Select(iPoz - 1, 2);
                // A newline on both sides of the caret means the removed marker stood alone on its
                // line, so deleting the one after the caret drops that empty line, e.g. lines A,
                // \X\, B with X empty become A, B.
                if (rtfText.SelectedText == "\n\n") {    //vice vkladu do stejneho pole
                    rtfText.Select(iPoz, 1);
                    rtfText.SelectedText = "";
                }
                rtfText.Select(iPoz, 0);
            }
        }
    }

    #region static vbCR
    /// <summary>
    /// vbLf is the line break Ocisluj searches for, matching the single newline RichTextBox uses in
    /// its text.
    /// </summary>
    internal static class Constants {
        internal static string vbCr {
            get {
                return '\r'.ToString();
            }
        }

        internal static string vbLf {
            get {
                return '\n'.ToString();
            }
        }
    }
    #endregion

        /// <summary>
        /// SaveFileToTemp maps each value to A4 width, height and orientation.
        /// </summary>
        public enum EnFormatPapiru {
        //A4 vodorovně
        eA4NaSirku = 0,
        //A4 svisle
        eA4NaVysku = 1
        }
    }
