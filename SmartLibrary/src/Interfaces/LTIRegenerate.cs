/*
 * Internal contract with a single parameterless Regenerate operation.
 */
namespace SmartLibrary.Interfaces
{
	internal interface LTIRegenerate
	{
		void Regenerate();
	}
}
