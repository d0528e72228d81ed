namespace SYTANIA.IntegratorESSL.Contracts.SOAP.ResultCodes
{
    /// <summary>
    /// The result codes are four-digit strings, and they must stay strings: as numbers the leading
    /// zeros would be lost, for example "0101" would become 101. The first two digits group the
    /// codes by object. 00 is general, 01 is Dokument, 02 is Spis, 03 is Vypraveni and 04 is
    /// Soubor. Udalost does not have a block of its own; its codes 0011 and 0012 sit in the 00
    /// range next to 0000 and 0010. Constant names repeat across the nested classes with different
    /// values. For example, ID_NEMA_SPECIFIKOVANE is "0101" in Dokument but "0401" in Soubor. For
    /// that reason a code should always be referred to through its nested class and never through
    /// the bare name. Callers receive these values as results, so an existing value must not be
    /// changed or reused for another meaning. New codes need a free number inside the block of the
    /// matching object.
    /// </summary>
    public static class ErmsResultCode
    {
        /// <summary>
        /// Výsledné kódy pro dokument
        /// </summary>
        public static class Dokument
        {
            /// <summary>
            /// Není specifikováno ISSD ID
            /// </summary>
            public const string ID_NEMA_SPECIFIKOVANE = "0101";

            /// <summary>
            /// Zadané ISSD ID dokumentu neexistuje
            /// </summary>
            public const string ID_NEEXISTUJE_V_ISSD = "0102";

            /// <summary>
            /// Zadané ISSD ID dokumentu již bylo pomocí operace RegisterDocument zařazeno do předběžné evidence a právě probíhá jeho zpracování.
            /// </summary>
            public const string ID_JIZ_V_DRZENI_ISSD = "0103";

            /// <summary>
            /// Informace o dokumentu nemá specifikovaný uzel v ISSD, takže není jasné, kam v rámci ISSD dokument patří
            /// </summary>
            public const string NEMA_SPISOVY_UZEL = "0104";
        }

        /// <summary>
        /// Obecné výsledné kódy
        /// </summary>
        public static class Obecne
        {
            /// <summary>
            /// Operace(požadavek) proběhla úspěšně
            /// </summary>
            public const string PROBEHLO_OK = "0000";

            /// <summary>
            /// Při zpracovávání operace (požadavku) došlo k chybě, kterou vstupní ISSD z jakéhokoliv důvodu nemohlo zpracovat.
            /// </summary>
            public const string NESPECIFIKOVANA_CHYBA = "0010";
        }

        /// <summary>
        /// Výsledné kódy pro soubor
        /// </summary>
        public static class Soubor
        {
            /// <summary>
            /// Není specifikováno ISSD ID
            /// </summary>
            public const string ID_NEMA_SPECIFIKOVANE = "0401";

            /// <summary>
            /// Zadané ISSD ID objektu neexistuje
            /// </summary>
            public const string ID_NEEXISTUJE_V_ISSD = "0402";

            /// <summary>
            /// Pokouším se zaevidovat do ISERVISu objekt se stejným ID.
            /// </summary>
            public const string ID_JIZ_EXISTUJE_V_ISSD = "0403";
        }

        /// <summary>
        /// Výsledné kódy pro spis
        /// </summary>
        public static class Spis
        {
            /// <summary>
            /// Není specifikováno ISSD ID
            /// </summary>
            public const string ID_NEMA_SPECIFIKOVANE = "0201";

            /// <summary>
            /// Zadané ISSD ID spisu neexistuje
            /// </summary>
            public const string ID_NEEXISTUJE_V_ISSD = "0202";

            /// <summary>
            /// Zadané ISSD ID spisu již bylo pomocí operace RegisterFile zařazeno do předběžné evidence a právě probíhá zpracování spisu.
            /// </summary>
            public const string ID_JIZ_V_DRZENI_ISSD = "0203";

            /// <summary>
            /// Informace o spisu nemá specifikovaný uzel v ISSD, takže není jasné, kam v rámci ISSD spis patří
            /// </summary>
            public const string NEMA_SPISOVY_UZEL = "0204";
        }

        /// <summary>
        /// Výsledné kódy pro událost
        /// </summary>
        public static class Udalost
        {
            /// <summary>
            /// Nový typ události, který platforma KIS systémem neumí zpracovat
            /// </summary>
            public const string TYP_NEPODPOROVANY = "0011";

            /// <summary>
            /// Není specifikováno ISSD ID
            /// </summary>
            public const string ID_NEMA_SPECIFIKOVANE = "0012";
        }

        /// <summary>
        /// Výsledné kódy pro výpravu
        /// </summary>
        public static class Vypraveni
        {
            /// <summary>
            /// Není specifikováno ISSD ID
            /// </summary>
            public const string ID_NEMA_SPECIFIKOVANE = "0301";

            /// <summary>
            /// Zadané ISSD ID výpravy neexistuje
            /// </summary>
            public const string ID_NEEXISTUJE_V_ISSD = "0302";

            /// <summary>
            /// Pokouším se v ISERVISu zaevidovat výpravu se stejným ID.
            /// </summary>
            public const string ID_JIZ_EXISTUJE_V_ISSD = "0303";
        }

    }
}
