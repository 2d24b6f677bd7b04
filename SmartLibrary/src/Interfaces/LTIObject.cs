/*
 * Internal contract for objects that expose a readable and writable Name.
 */
namespace SmartLibrary.Interfaces
{
	internal interface LTIObject
	{
		string Name {get; set;}
	}
}
