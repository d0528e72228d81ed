/*
 * Holds an identifier value tied to a country code and keeps them together as one delimited
 * string, such as "1234|US". Parts can be set separately or parsed out of a full code, and every
 * path that changes a part rebuilds the combined code. Static helpers validate and split codes,
 * either throwing or reporting failure. Equality and hashing come from the value object base and
 * use only the combined code.
 */
using System;
using System.Collections.Generic;
using ALTEVO.Core.Domain.Exceptions;

namespace ALTEVO.Core.Domain
{
    /// <summary>
    /// Represents a country dependent identification code.
    /// Examples: SIC Code; NAICS.
    /// </summary>
    public class CountryDependentIdentifier : ValueObject
    {

        /// <summary>
        /// Joins the identifier to the country code, so "1234" and "US" give "1234|US".
        /// </summary>
        public const string Delimiter = "|";

        /// <summary>
        /// Every constructor and setter changes _code together with the part it touches, so Code is
        /// never rebuilt on read.
        /// </summary>
        private string _identifierValue;
        private string _countryCode;
        private string _code;

        public CountryDependentIdentifier(string identifierValue, string countryCode)
        {
            if (string.IsNullOrEmpty(identifierValue)) { throw new ArgumentException($"'{nameof(identifierValue)}' cannot be null or empty.", nameof(identifierValue)); }
            // An identifier containing the delimiter would split into extra parts when the code is
            // parsed back.
            if (identifierValue.Contains(Delimiter)) { throw new FormatException("'identifierValue' contains invalid character."); }
            if (string.IsNullOrEmpty(countryCode)) { throw new ArgumentException($"'{nameof(countryCode)}' cannot be null or empty.", nameof(countryCode)); }

            this._identifierValue = identifierValue;
            this._countryCode = countryCode;
            this._code = identifierValue + Delimiter + countryCode;
        }

        public CountryDependentIdentifier(string code)
        {
            // Throws on a null, empty or malformed code, so no instance is built from text that
            // does not split into two parts.
            ParseCode(code, out _identifierValue, out _countryCode);
            _code = code;
        }

        public string IdentifierValue
        {
            get { return _identifierValue; }
            // There is no validation here; the combined code is rebuilt from the new value and the
            // current country code.
            set
            {
                this._identifierValue = value;
                this._code = this._identifierValue + Delimiter + this.CountryCode;
            }
        }

        public string CountryCode
        {
            get { return _countryCode; }
            set
            {
                this._countryCode = value;
                this._code = this.IdentifierValue + Delimiter + this._countryCode;
            }
        }


        /// <summary>
        /// Gets the code.
        /// </summary>
        /// <value>The code.</value>
        public string Code
        {
            get { return _code; }
            set
            {
                // An invalid code is ignored, so the code and its parts keep their old values.
                if (IsCountryDependendIdentifier(value))
                    ParseCode(value, out _identifierValue, out _countryCode);
                else
                    return;
                this._code = value;
            }
        }


        public static void ParseCode(string code, out string identifierValue, out string countryCode)
        {
            if (string.IsNullOrEmpty(code)) { throw new ArgumentException($"'{nameof(code)}' cannot be null or empty.", nameof(Code)); }
            if (!code.Contains(Delimiter)) { throw new System.FormatException($"Invalid country dependent code format. Missing delimiter."); }

            // Empty pieces are dropped before counting. "1234|US" gives two parts, while "|US"
            // gives one and "1|2|3" gives three, and both of those are rejected.
            var codes = code.Split(new[] { Delimiter }, StringSplitOptions.RemoveEmptyEntries);
            if (codes.Length != 2) { throw new System.FormatException($"Invalid country dependent code format. Multiple delimiters."); }

            identifierValue = codes[0];
            countryCode = codes[1];
        }

        /// <summary>
        /// Returns the input code unchanged together with its two parts, and throws like the
        /// overload above.
        /// </summary>
        public static (string code, string identifierValue, string countryCode) ParseCode(string code)
        {
            string identifierValue, countryCode;
            ParseCode(code, out identifierValue, out countryCode);
            return (code, identifierValue, countryCode);
        }


        public static bool IsCountryDependendIdentifier(string code)
        {
            if (string.IsNullOrEmpty(code)) { return false; }
            if (!code.Contains(Delimiter)) { return false; }

            var codes = code.Split(new[] { Delimiter }, StringSplitOptions.RemoveEmptyEntries);
            if (codes.Length != 2) { return false; }

            return true;
        }

        /// <summary>
        /// Runs the same checks as ParseCode first, so the constructor call cannot throw for a code
        /// that passes them.
        /// </summary>
        public static bool TryParseCode(string code, out CountryDependentIdentifier countryDependentIdentifier)
        {
            if (string.IsNullOrEmpty(code)) { countryDependentIdentifier = null; return false; }
            if (!code.Contains(Delimiter)) { countryDependentIdentifier = null; return false; }

            var codes = code.Split(new[] { Delimiter }, StringSplitOptions.RemoveEmptyEntries);
            if (codes.Length != 2) { countryDependentIdentifier = null; return false; }

            countryDependentIdentifier = new CountryDependentIdentifier(code);

            return true;
        }


        /// <summary>
        /// Only the combined code takes part in equality, so two instances with the same code are
        /// equal however they were built.
        /// </summary>
        protected override IEnumerable<object> GetAtomicValues()
        {
            // Using a yield return statement to return each element one at a time
            yield return Code;
        }
    }
}
