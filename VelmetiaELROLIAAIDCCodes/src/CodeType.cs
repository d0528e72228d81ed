using System.Collections.Generic;
using System.Text;

using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes
{
    /// <summary>
    /// Zadaný kód
    /// </summary>
    public struct CodeType
    {
        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="name"></param>
        public CodeType(string name)
        {
            this._Name = name;
        }
        /// <summary>
        /// Jméno kódu. Používá se do zobrazení uživateli a jako výchozí název souboru. Nemá dovoleny znaky \ : * ? / ; | < > "
        /// </summary>
        public string Name { get { return this._Name; } }
        /// <summary>
        /// Vrací jméno kódu.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return this._Name;
        }
        /// <summary>
        /// Jméno kódu
        /// </summary>
        private string _Name;

        #region Konstanty jako názvy typů kódů

        /// <summary>
        /// Nepovolený kód.
        /// </summary>
        public const string None = "None";

        /// <summary>
        /// Kód Codabar
        /// </summary>
        public const string Codabar = "Codabar";

        /// <summary>
        /// Kód Code11
        /// </summary>
        public const string Code11 = "Code11";

        /// <summary>
        /// Kód EAN13
        /// </summary>
        public const string EAN13 = "EAN13";

        /// <summary>
        /// Kód EAN8
        /// </summary>
        public const string EAN8 = "EAN8";

        /// <summary>
        /// Kód UPC-A
        /// </summary>
        public const string UPC_A = "UPC_A";

        /// <summary>
        /// Kód UPC-E
        /// </summary>
        public const string UPC_E = "UPC_E";

        /// <summary>
        /// Kód Standard2of5
        /// </summary>
        public const string Standard2of5 = "Standard2of5";

        /// <summary>
        /// Kód Industrial2of5
        /// </summary>
        public const string Industrial2of5 = "Industrial2of5";

        /// <summary>
        /// Kód Interleaved2of5
        /// </summary>
        public const string Interleaved2of5 = "Interleaved2of5";

        /// <summary>
        /// Kód ITF14
        /// </summary>
        public const string ITF14 = "ITF14";

        /// <summary>
        /// Kód Code39
        /// </summary>
        public const string Code39 = "Code39";

        /// <summary>
        /// Kód Code39Ext
        /// </summary>
        public const string Code39Ext = "Code39Ext";

        /// <summary>
        /// Kód Code128
        /// </summary>
        public const string Code128 = "Code128";

        /// <summary>
        /// Kód Code128A
        /// </summary>
        public const string Code128A = "Code128A";

        /// <summary>
        /// Kód Code128B
        /// </summary>
        public const string Code128B = "Code128B";

        /// <summary>
        /// Kód Code128C
        /// </summary>
        public const string Code128C = "Code128C";

        /// <summary>
        /// Kód __GS1Code128 
        /// </summary>
        public const string __GS1Code128 = "__GS1Code128";

        /// <summary>
        /// Kód Pharmacode
        /// </summary>
        public const string Pharmacode = "Pharmacode";

        /// <summary>
        /// Code 2 dimenze : Kód Pdf417
        /// </summary>
        public const string Pdf417 = "Pdf417";

        /// <summary>
        /// Code 2 dimenze : Kód QrCode
        /// </summary>
        public const string QrCode = "QrCode";

        #endregion

        #region Implicitní konverze, rovnost

        /// <summary>
        /// Implicitní konverze z textu do typu kódu
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        public static implicit operator CodeType(string text) { return new CodeType(text); }
        /// <summary>
        /// Implicitní konverze z typu kódu do textu
        /// </summary>
        /// <param name="codeType"></param>
        /// <returns></returns>
        public static implicit operator string(CodeType codeType) { return codeType.Name; }
        /// <summary>
        /// Test na shodu
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns></returns>
        public static bool operator ==(CodeType a, CodeType b) { return CodeType._IsEqual(a, b); }
        /// <summary>
        /// Test na neshodu
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns></returns>
        public static bool operator !=(CodeType a, CodeType b) { return !CodeType._IsEqual(a, b); }
        /// <summary>
        /// Porovnání dvou objektů
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public override bool Equals(object obj)
        {
            if (obj is CodeType) return _IsEqual(this, (CodeType)obj);
            return false;
        }
        /// <summary>
        /// Vrací kód pro HashTable
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            // default(CodeType) has a null _Name, so a null name hashes to 0. Two default
            // instances compare equal through _IsEqual.
            return (this._Name != null ? this._Name.GetHashCode() : 0);
        }
        /// <summary>
        /// Test shody dvou názvů kódů
        /// </summary>
        /// <param name="a"></param>
        /// <param name="b"></param>
        /// <returns></returns>
        private static bool _IsEqual(CodeType a, CodeType b) { return string.Equals(a.Name, b.Name, System.StringComparison.InvariantCulture); }

        #endregion

        #region Statické metody práce s kódy

        /// <summary>
        /// Vrátí kolekci všech známých kódů. 
        /// Nevrací kódy, jejichž jméno počíná znakem podtržítka (__).
        /// </summary>
        /// <returns></returns>
        public static List<CodeType> GetCodes()
        {
            return CodeType.GetCodes(false);
        }
        /// <summary>
        /// Vrátí kolekci všech známých kódů.
        /// </summary>
        /// <param name="withDebug">Požadováno přidání jmen kódů, jejichž jméno počíná znakem podtržítka (__). Defaultní je false.</param>
        /// <returns></returns>
        public static List<CodeType> GetCodes(bool withDebug)
        {
            List<CodeType> result = new List<CodeType>();

            // Every public static string field of this struct becomes a code, because const fields
            // are returned as static fields. Adding any such field, even one that is not a code,
            // adds it to the list. The order follows GetMembers, which guarantees none.
            foreach (System.Reflection.MemberInfo member in typeof(CodeType).GetMembers())
            {
                if (member.MemberType == System.Reflection.MemberTypes.Field)
                {
                    System.Reflection.FieldInfo field = member as System.Reflection.FieldInfo;
                    if (field.IsStatic && field.FieldType.Equals(typeof(string)))
                    {
                        // A leading "__" hides debug codes such as __GS1Code128 unless withDebug
                        // is set. The string "None" is also returned, since it is non-empty.
                        if (withDebug || !field.Name.StartsWith("__"))
                        {
                            string kod = field.GetValue(null) as string;
                            // Null or empty values are skipped, so a field holding "" never yields
                            // a code.
                            if (!string.IsNullOrEmpty(kod)) result.Add(new CodeType(kod));
                        }
                    }
                }
            }

            return result;
        }
        /// <summary>
        /// Vrátí kolekci kódů, k nimž máme použitelný Encoder.
        /// Nevrací kódy, jejichž jméno počíná znakem podtržítka (__).
        /// </summary>
        /// <returns></returns>
        public static List<CodeType> GetCodesWithEncoder()
        {
            return CodeType.GetCodesWithEncoder(false);
        }
        /// <summary>
        /// Vrátí kolekci kódů, k nimž máme použitelný Encoder.
        /// </summary>
        /// <param name="withDebug">Požadováno přidání jmen kódů, jejichž jméno počíná znakem podtržítka (__). Defaultní je false.</param>
        /// <returns></returns>
        public static List<CodeType> GetCodesWithEncoder(bool withDebug)
        {
            List<CodeType> result = new List<CodeType>();

            foreach (CodeType ct in CodeEncoder.GetCodeTypesWithEncoder())
            {
                // Codes come from CodeEncoder and are filtered with the same "__" rule as
                // GetCodes.
                if (withDebug || !ct.Name.StartsWith("__"))
                    result.Add(ct);
            }

            return result;
        }

        #endregion
    }
}
