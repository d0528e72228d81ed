/*
 * Wraps the licensing library's checker for COM clients. One of the two initialize methods passes
 * an encrypted licence record and one or more ICO values to the library checker and stores the
 * resulting checker. Every other member forwards to that stored checker. Until a checker is
 * stored, each query returns a neutral value instead of throwing: false for bool tests, an empty
 * string for text properties, the zero enum value for State, and null for arrays and feature
 * lists. Initialize always replaces the stored checker, while NonSpecificInitialize replaces it
 * only when a candidate ICO is valid.
 */
using System;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Syvafen.Fenix.SpolecneKlient.LicensingII;
using LicensingII = Syvafen.Fenix.SpolecneKlient.LicensingII;

namespace Syvafen.Fenix.LicenceGate
{
    /// <summary>
    /// The three GUIDs given to ComClass are the class, interface and events identifiers, and they
    /// repeat the constants below. They fix the COM registration identity, so changing any of them
    /// breaks clients registered against the old values.
    /// </summary>
    [Guid("09649398-99fa-4e2d-806b-346d1c71387d")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComClass("09649398-99fa-4e2d-806b-346d1c71387d", "e54f45c7-8cec-40e0-a35b-d79bcdf58fa3", "a5302b59-e395-41a6-bc4b-185295b3c340")]
    public class LicenceChecker : LicenceChecker._LicenceChecker
    {
        /// <summary>
        /// These are public copies of the COM identifiers so other code can refer to them. They
        /// must stay equal to the strings in the Guid and ComClass attributes.
        /// </summary>
        public const string ClassId = "09649398-99fa-4e2d-806b-346d1c71387d";

        public const string InterfaceId = "e54f45c7-8cec-40e0-a35b-d79bcdf58fa3";

        public const string EventsId = "a5302b59-e395-41a6-bc4b-185295b3c340";

        #region IvsLicenceChecker Members
        /// <summary>
        /// Inner checker shared by every query member. It is null until Initialize or a successful
        /// NonSpecificInitialize, and each query tests it for null before delegating.
        /// </summary>
        private LicensingII.LicenceChecker _Checker = default;
        public LicenceChecker()
        {
        }
        /// <summary>
        /// Always replaces the stored checker, even when the record does not validate for this ICO.
        /// Queries afterwards therefore read the new checker rather than an earlier valid one. The
        /// return value only reports whether the new checker's State is Valid.
        /// </summary>
        public bool Initialize(string EncryptedLicenceRecord, string ICO)
        {
            _Checker = new LicensingII.LicenceChecker(EncryptedLicenceRecord, ICO);
            return _Checker.State == LicensingII.LicenceChecker.eLicenceRecordState.Valid;
        }

        /// <summary>
        /// Tries each ICO in a list separated by commas, semicolons or pipes, and keeps the first
        /// checker whose State is Valid. Example: "123, 456;789" becomes "123| 456|789", splits
        /// into three entries, and is trimmed to 123, 456 and 789. A checker is then built for each
        /// of these, in that order, until one is valid.
        /// </summary>
        public bool NonSpecificInitialize(string EncryptedLicenceRecord, string ICOlist)
        {
            bool retVal = default;
            // A blank or whitespace-only list returns false at once and leaves any earlier stored
            // checker in place.
            if (Operators.CompareString(Strings.Trim(ICOlist), string.Empty, false) == 0)
            {
                retVal = false;
            }
            else
            {
                // change separator to |
                ICOlist = Strings.Replace(ICOlist, ",", "|", 1, -1, CompareMethod.Binary);
                // Both separators are mapped to the pipe so that one Split call handles all three.
                // Binary comparison matches the characters exactly.
                ICOlist = Strings.Replace(ICOlist, ";", "|", 1, -1, CompareMethod.Binary);
                string[] splitter = Strings.Split(ICOlist, "|", -1, CompareMethod.Binary);
                // The loop runs from 0 to UBound inclusive, so every element is tried. Empty
                // entries from doubled separators, such as "1,,2", are also tried as empty ICO
                // strings.
                for (int i = 0, loopTo = Information.UBound(splitter); i <= loopTo; i++)
                {
                    splitter[i] = Strings.Trim(splitter[i]);
                    // This local shadows the field, so a candidate that is not valid is discarded
                    // and never overwrites the stored checker.
                    var _Checker = new LicensingII.LicenceChecker(EncryptedLicenceRecord, splitter[i]);
                    if (_Checker.State == LicensingII.LicenceChecker.eLicenceRecordState.Valid)
                    {
                        // Only a valid candidate is stored, and the method returns at the first
                        // one, so later ICOs in the list are never checked.
                        this._Checker = _Checker;
                        return true;
                    }
                }

                // No entry produced a valid state, so the field still holds whatever was stored
                // before this call.
                retVal = false;
            }

            return retVal;
        }

        /// <summary>
        /// ICO of the stored checker; after NonSpecificInitialize this shows which list entry
        /// matched. Returns an empty string before initialization.
        /// </summary>
        public string ICO
        {
            get
            {
                if (_Checker is null)
                {
                    return string.Empty;
                }
                else
                {
                    return _Checker.ICO;
                }
            }
        }

        public LicensingII.LicenceChecker.eLicenceRecordState State
        {
            get
            {
                if (_Checker is null)
                {
                    // Returns the enum's zero value when nothing is stored, which is the same
                    // value a stored checker would report for that member.
                    return default;
                }
                else
                {
                    return _Checker.State;
                }
            }
        }

        public string GUID
        {
            get
            {
                if (_Checker is null)
                {
                    return string.Empty;
                }
                else
                {
                    return _Checker.GUID;
                }
            }
        }

        public string CustomerID
        {
            get
            {
                if (_Checker is null)
                {
                    return string.Empty;
                }
                else
                {
                    return _Checker.CustomerID;
                }
            }
        }

        /// <summary>
        /// Looks up one client by ICO string. The overload below does the same by municipal code,
        /// and both report false before initialization.
        /// </summary>
        public bool IsClientLicensed(string ICO)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsClientLicensed(ICO);
            }
        }

        public bool IsClientLicensed(int MunicipalCode)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsClientLicensed(MunicipalCode);
            }
        }

        /// <summary>
        /// The three list methods return the library's arrays of ICO values. They return null
        /// rather than an empty array when no checker is stored, so COM callers must test for null.
        /// </summary>
        public string[] GetListICO()
        {
            if (_Checker is null)
            {
                return null;
            }
            else
            {
                return _Checker.GetListICO();
            }
        }

        public string[] GetListICOByFeatureCode(string FeatureCode)
        {
            if (_Checker is null)
            {
                return null;
            }
            else
            {
                return _Checker.GetListICOByFeatureCode(FeatureCode);
            }
        }

        public string[] GetListICOBySubFeatureCode(string SubFeatureCode)
        {
            if (_Checker is null)
            {
                return null;
            }
            else
            {
                return _Checker.GetListICOBySubFeatureCode(SubFeatureCode);
            }
        }

        /// <summary>
        /// Feature checks come in three addressings: by ICO, by municipal code, or with neither.
        /// Each addressing takes either a feature code string or a numeric position, and every
        /// overload forwards its arguments unchanged to the stored checker.
        /// </summary>
        public bool IsFeatureLicensed(string ICO, string FeatureCode)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsFeatureLicensed(ICO, FeatureCode);
            }
        }

        public bool IsFeatureLicensed(int MunicipalCode, string FeatureCode)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsFeatureLicensed(MunicipalCode, FeatureCode);
            }
        }

        public bool IsFeatureLicensed(string FeatureCode)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsFeatureLicensed(FeatureCode);
            }
        }

        public bool IsFeatureLicensed(string ICO, int FeaturePosition)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsFeatureLicensed(ICO, FeaturePosition);
            }
        }

        public bool IsFeatureLicensed(int MunicipalCode, int FeaturePosition)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsFeatureLicensed(MunicipalCode, FeaturePosition);
            }
        }

        public bool IsFeatureLicensed(int FeaturePosition)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsFeatureLicensed(FeaturePosition);
            }
        }

        /// <summary>
        /// The sub-feature checks mirror the six IsFeatureLicensed overloads one for one, with the
        /// same false result when no checker is stored.
        /// </summary>
        public bool IsSubFeatureLicensed(string ICO, string SubFeatureCode)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsSubFeatureLicensed(ICO, SubFeatureCode);
            }
        }

        public bool IsSubFeatureLicensed(int MunicipalCode, string SubFeatureCode)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsSubFeatureLicensed(MunicipalCode, SubFeatureCode);
            }
        }

        public bool IsSubFeatureLicensed(string SubFeatureCode)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsSubFeatureLicensed(SubFeatureCode);
            }
        }

        public bool IsSubFeatureLicensed(string ICO, int SubFeaturePosition)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsSubFeatureLicensed(ICO, SubFeaturePosition);
            }
        }

        public bool IsSubFeatureLicensed(int MunicipalCode, int SubFeaturePosition)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsSubFeatureLicensed(MunicipalCode, SubFeaturePosition);
            }
        }

        public bool IsSubFeatureLicensed(int SubFeaturePosition)
        {
            if (_Checker is null)
            {
                return false;
            }
            else
            {
                return _Checker.IsSubFeatureLicensed(SubFeaturePosition);
            }
        }

        /// <summary>
        /// Returns the library's own LicenceFeatureList type, not the LicenceFeatureList wrapper
        /// declared in this namespace, so callers receive the inner object directly. Returns null
        /// before initialization.
        /// </summary>
        public LicensingII.LicenceFeatureList GetLicensedFeatures(string ICO)
        {
            if (_Checker is null)
            {
                return null;
            }
            else
            {
                return _Checker.GetLicensedFeatures(ICO);
            }
        }

        public LicensingII.LicenceFeatureList GetLicensedSubFeatures(string ICO)
        {
            if (_Checker is null)
            {
                return null;
            }
            else
            {
                return _Checker.GetLicensedSubFeatures(ICO);
            }
        }

        /// <summary>
        /// The parameterless forms pass no ICO to the stored checker, and they likewise return null
        /// before initialization.
        /// </summary>
        public LicensingII.LicenceFeatureList GetLicensedFeatures()
        {
            if (_Checker is null)
            {
                return null;
            }
            else
            {
                return _Checker.GetLicensedFeatures();
            }
        }

        public LicensingII.LicenceFeatureList GetLicensedSubFeatures()
        {
            if (_Checker is null)
            {
                return null;
            }
            else
            {
                return _Checker.GetLicensedSubFeatures();
            }
        }
        #endregion

        /// <summary>
        /// COM dispatch interface implemented by the class. Its Guid equals InterfaceId, and each
        /// member carries a fixed DispId, so late-bound clients that use these numbers depend on
        /// them staying the same.
        /// </summary>
        [Guid("e54f45c7-8cec-40e0-a35b-d79bcdf58fa3")]
        [ComVisible(true)]
        public interface _LicenceChecker
        {
            /// <summary>
            /// Each overload gets its own dispatch number, from 1 to 27 in declaration order, so
            /// overloads with the same name remain distinct to IDispatch callers.
            /// </summary>
            [DispId(1)]
            bool Initialize(string EncryptedLicenceRecord, string ICO);

            [DispId(2)]
            bool NonSpecificInitialize(string EncryptedLicenceRecord, string ICOlist);

            /// <summary>
            /// Properties repeat the DispId on the getter so that the property and its accessor
            /// resolve to the same dispatch identifier.
            /// </summary>
            [DispId(3)]
            string ICO { [DispId(3)] get; }

            [DispId(4)]
            LicensingII.LicenceChecker.eLicenceRecordState State { [DispId(4)] get; }

            [DispId(5)]
            string GUID { [DispId(5)] get; }

            [DispId(6)]
            string CustomerID { [DispId(6)] get; }

            [DispId(7)]
            bool IsClientLicensed(string ICO);

            [DispId(8)]
            bool IsClientLicensed(int MunicipalCode);

            [DispId(9)]
            string[] GetListICO();

            [DispId(10)]
            string[] GetListICOByFeatureCode(string FeatureCode);

            [DispId(11)]
            string[] GetListICOBySubFeatureCode(string SubFeatureCode);

            [DispId(12)]
            bool IsFeatureLicensed(string ICO, string FeatureCode);

            [DispId(13)]
            bool IsFeatureLicensed(int MunicipalCode, string FeatureCode);

            [DispId(14)]
            bool IsFeatureLicensed(string FeatureCode);

            [DispId(15)]
            bool IsFeatureLicensed(string ICO, int FeaturePosition);

            [DispId(16)]
            bool IsFeatureLicensed(int MunicipalCode, int FeaturePosition);

            [DispId(17)]
            bool IsFeatureLicensed(int FeaturePosition);

            [DispId(18)]
            bool IsSubFeatureLicensed(string ICO, string SubFeatureCode);

            [DispId(19)]
            bool IsSubFeatureLicensed(int MunicipalCode, string SubFeatureCode);

            [DispId(20)]
            bool IsSubFeatureLicensed(string SubFeatureCode);

            [DispId(21)]
            bool IsSubFeatureLicensed(string ICO, int SubFeaturePosition);

            [DispId(22)]
            bool IsSubFeatureLicensed(int MunicipalCode, int SubFeaturePosition);

            [DispId(23)]
            bool IsSubFeatureLicensed(int SubFeaturePosition);

            [DispId(24)]
            LicensingII.LicenceFeatureList GetLicensedFeatures(string ICO);

            [DispId(25)]
            LicensingII.LicenceFeatureList GetLicensedSubFeatures(string ICO);

            [DispId(26)]
            LicensingII.LicenceFeatureList GetLicensedFeatures();

            [DispId(27)]
            LicensingII.LicenceFeatureList GetLicensedSubFeatures();
        }
    }
}
