using System.Collections.Generic;

using Velmetia.ELROLIA.AIDCCodes.CodeSettings;
using Velmetia.ELROLIA.AIDCCodes.Common;

namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	/// <summary>
	/// Pomocná data pro korekci chyb
	/// </summary>
	internal class QErrorCorrectors : Table
	{
		/// <summary>
		/// Tabulka s informacemi o úrovni korekcí
		/// </summary>
		internal QErrorCorrectors()
		{
			// Each level is registered once; Dictionary.Add throws if a level is added twice.
			this.QErrorDict = new Dictionary<ErrorCorrectionLevel, QErrorCorrector>();
			// The Bits values are not in level order. They are the two-bit error-correction
			// indicators of the QR format information (Low 01, Medium 00, Quartile 11, High 10),
			// so they must keep exactly these values.
			this.QErrorDict.Add(ErrorCorrectionLevel.Low, new QErrorCorrector(ErrorCorrectionLevel.Low, 1, "Low"));
			this.QErrorDict.Add(ErrorCorrectionLevel.Medium, new QErrorCorrector(ErrorCorrectionLevel.Medium, 0, "Medium"));
			this.QErrorDict.Add(ErrorCorrectionLevel.Quartile, new QErrorCorrector(ErrorCorrectionLevel.Quartile, 3, "Quartile"));
			this.QErrorDict.Add(ErrorCorrectionLevel.High, new QErrorCorrector(ErrorCorrectionLevel.High, 2, "High"));
		}
		/// <summary>
		/// Úrovně korekce chyb
		/// </summary>
		internal Dictionary<ErrorCorrectionLevel, QErrorCorrector> QErrorDict { get; private set; }
	}
	/// <summary>
	/// Jeden prvek pro korekci chyb v QR kódech
	/// </summary>
	internal class QErrorCorrector : Table
	{
		/// <summary>
		/// Konstruktor
		/// </summary>
		/// <param name="ecLevel"></param>
		/// <param name="bits"></param>
		/// <param name="name"></param>
		internal QErrorCorrector(ErrorCorrectionLevel ecLevel, int bits, string name)
		{
			this.Level = ecLevel;
			this.Bits = bits;
			this.Name = name;
		}
		/// <summary>
		/// Tato třída
		/// </summary>
		public override string ToString()
		{
			return this.Name;
		}
		/// <summary>
		/// Úroveň korekce
		/// </summary>
		internal ErrorCorrectionLevel Level { get; private set; }
		/// <summary>
		/// Která bitová kombinace se zapise do hlavičky QR kódu, určující úroveň korekce
		/// </summary>
		internal int Bits { get; private set; }
		/// <summary>
		/// User název, viditelný
		/// </summary>
		internal string Name { get; private set; }
	}
}
