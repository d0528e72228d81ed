/*
 * Encoder contract: it lists the code types it serves, Encode takes content, a code type, an
 * untyped setting and a nullable label flag, and it exposes Label and Matrix.
 */
using System.Collections.Generic;

namespace Velmetia.ELROLIA.AIDCCodes.Common
{
	public interface IEncoderEngine
	{
		IEnumerable<CodeType> EncoderForTypes { get; }

		void Encode(string content, CodeType codeType, object codeSetting, bool? drawLabel);

		string DefaultCodeSetting { get; }

		CodeLabel Label { get; }

		CodeMatrix Matrix { get; }
	}
}
