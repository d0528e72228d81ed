/*
 * A logo image file is held as one string property that can be both read and written.
 */
namespace Velmetia.ELROLIA.AIDCCodes
{
	public interface ICodeWithLogo
	{
		string LogoImageFile { get; set; }
	}
}
