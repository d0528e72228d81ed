using System.Collections.Generic;

using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	#region Třídy QPatterns, QPattern = popisy pevných vzorů QR kódu
	/// <summary>
	/// Pevné vzory QR kódu
	/// </summary>
	internal class QPatterns : Table
	{
		/// <summary>
		/// Vzory pro detekci normy
		/// </summary>
		internal QPatterns()
		{
			this.PatternDict = new Dictionary<QPatternType, QPattern>();
			// Each definition lists rows separated by ';', with one digit per module. The
			// detection pattern has seven rows of seven, and the adjustment pattern five rows of
			// five.
			_AddPattern(QPatternType.PositionDetection, "1111111;1000001;1011101;1011101;1011101;1000001;1111111");
			_AddPattern(QPatternType.PositionAdjustment, "11111;10001;10101;10001;11111");
			// The separators are a single row of 8 modules and a single column of 7.
			_AddPattern(QPatternType.HorizontalSeparation, "00000000");
			_AddPattern(QPatternType.VerticalSeparation, "0;0;0;0;0;0;0");
		}

		private void _AddPattern(QPatternType patternType, string data)
		{
			// Each pattern type may be added only once; Dictionary.Add throws on a repeat.
			this.PatternDict.Add(patternType, new QPattern(patternType, data));
		}
		/// <summary>
		/// Tabulka vzorů
		/// </summary>
		internal Dictionary<QPatternType, QPattern> PatternDict { get; private set; }
	}
	/// <summary>
	/// Jeden pevný vzor QR kódu
	/// </summary>
	internal class QPattern : Table
	{
		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="patternType"></param>
		/// <param name="data"></param>
		internal QPattern(QPatternType patternType, string data)
		{
			this.PatternType = patternType;
			this.Data = data;
			this.Matrix = new CodeMatrix(data);
		}
		/// <summary>
		/// Tato třída
		/// </summary>
		public override string ToString()
		{
			return "PatternType=" + this.PatternType.ToString();
		}
		/// <summary>
		/// Typ patternu
		/// </summary>
		internal QPatternType PatternType { get; private set; }
		/// <summary>
		/// Data mátice
		/// </summary>
		internal string Data { get; private set; }
		/// <summary>
		/// Data mátice
		/// </summary>
		internal CodeMatrix Matrix { get; private set; }
	}
	#endregion
}
