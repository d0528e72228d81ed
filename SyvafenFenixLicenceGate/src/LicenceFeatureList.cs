/*
 * Wraps the licensing library's feature list for COM clients. BuildContent creates an inner list
 * of either features or sub-features and records which kind was chosen. The counting and lookup
 * members then forward to that inner list. Before BuildContent has been called with one of the two
 * enum members, no inner list exists, and the members return 0, -1 or null instead of throwing.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections.ObjectModel;
using Microsoft.VisualBasic;
using Syvafen.Fenix.SpolecneKlient.LicensingII;
using LicensingII = Syvafen.Fenix.SpolecneKlient.LicensingII;

namespace Syvafen.Fenix.LicenceGate
{
    [Guid("ba92a237-ce68-4c33-b542-c1219a5c7ed9")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComClass("ba92a237-ce68-4c33-b542-c1219a5c7ed9", "b9b8a87e-ac72-4b5f-b410-f846d4d46a04", "6beb12c7-97fe-4cd5-ba84-5d902ab1e189")]
    public class LicenceFeatureList : LicenceFeatureList._LicenceFeatureList
    {
        public const string classId = "ba92a237-ce68-4c33-b542-c1219a5c7ed9";

        public const string InterfaceId = "b9b8a87e-ac72-4b5f-b410-f846d4d46a04";

        public const string eventsId = "6beb12c7-97fe-4cd5-ba84-5d902ab1e189";

        /// <summary>
        /// The numeric values 0 and 1 are what COM callers pass to BuildContent. Each maps to the
        /// library enum member of the same name.
        /// </summary>
        public enum TypeOfContent : int
        {
            Features = 0,
            SubFeatures = 1
        }

        private TypeOfContent _TypeOfContent;
        private LicensingII.LicenceFeatureList _innerList;
        #region IvsLicenceFeatureList Members

        /// <summary>
        /// A later call replaces the inner list with a new object. A value matching neither case
        /// creates nothing but still updates the stored type, so Type can then disagree with the
        /// inner list.
        /// </summary>
        public void BuildContent(TypeOfContent type)
        {
            switch (type)
            {
                case TypeOfContent.Features:
                    {
                        _innerList = new LicensingII.LicenceFeatureList(LicensingII.LicenceFeatureList.TypeOfContent.Features);
                        break;
                    }

                case TypeOfContent.SubFeatures:
                    {
                        _innerList = new LicensingII.LicenceFeatureList(LicensingII.LicenceFeatureList.TypeOfContent.SubFeatures);
                        break;
                    }
            }

            _TypeOfContent = type;
        }

        /// <summary>
        /// The setter is internal and changes only the recorded kind, not the inner list. Type is
        /// not on the COM interface.
        /// </summary>
        public TypeOfContent Type { get { return _TypeOfContent; } internal set { _TypeOfContent = value; } }

        public int LicencedCount
        {
            get
            {
                if (_innerList is null)
                {
                    return 0;
                }
                else
                {
                    return _innerList.LicencedCount;
                }
            }
        }

        public int Count
        {
            get
            {
                if (_innerList is null)
                {
                    return 0;
                }
                else
                {
                    // Reads Count through Collection<LicenceFeature>, so the inner list must be
                    // that type or derive from it; otherwise the cast throws InvalidCastException.
                    return ((Collection<LicenceFeature>)_innerList).Count;
                }
            }
        }

        /// <summary>
        /// get_Item is not on the COM interface, so only .NET callers reach the indexer through it.
        /// The index is passed unchecked to the inner list.
        /// </summary>
        public LicenceFeature get_Item(int index)
        {
            if (_innerList is null)
            {
                return null;
            }
            else
            {
                return _innerList[index];
            }
        }

        /// <summary>
        /// A result of -1 means there is no inner list. Otherwise the result and its meaning come
        /// from the inner list's Find.
        /// </summary>
        public int Find(string propertyName, object key)
        {
            if (_innerList is null)
            {
                return -1;
            }
            else
            {
                return _innerList.Find(propertyName, key);
            }
        }

        public LicenceFeature GetItemByCode(string Code)
        {
            if (_innerList is null)
            {
                return null;
            }
            else
            {
                return _innerList.GetItemByCode(Code);
            }
        }

        public LicenceFeature GetItemByPosition(int Position)
        {
            if (_innerList is null)
            {
                return null;
            }
            else
            {
                return _innerList.GetItemByPosition(Position);
            }
        }

        public LicensingII.LicenceFeatureList GetNowEnabledItems()
        {
            if (_innerList is null)
            {
                return null;
            }
            else
            {
                return _innerList.GetNowEnabledItems();
            }
        }

        /// <summary>
        /// Returns the inner list itself, not a copy. Unlike the other members it has no null
        /// guard, so it returns null before BuildContent.
        /// </summary>
        public LicensingII.LicenceFeatureList GetAllItems()
        {
            return _innerList;
        }
        #endregion

        /// <summary>
        /// The dispatch identifiers skip 2 and 5, and the existing numbers must stay fixed for
        /// late-bound clients. Type and get_Item have no entry here.
        /// </summary>
        [Guid("b9b8a87e-ac72-4b5f-b410-f846d4d46a04")]
        [ComVisible(true)]
        public interface _LicenceFeatureList
        {
            [DispId(1)]
            void BuildContent(LicenceFeatureList.TypeOfContent type);

            [DispId(3)]
            int LicencedCount { [DispId(3)] get; }

            [DispId(4)]
            int Count { [DispId(4)] get; }

            [DispId(6)]
            int Find(string propertyName, object key);

            [DispId(7)]
            LicenceFeature GetItemByCode(string Code);

            [DispId(8)]
            LicenceFeature GetItemByPosition(int Position);

            [DispId(9)]
            LicensingII.LicenceFeatureList GetNowEnabledItems();

            [DispId(10)]
            LicensingII.LicenceFeatureList GetAllItems();
        }
    }
}
