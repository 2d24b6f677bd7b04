/*
 * Internal contract for objects that report a System.Type through Designed_For.
 */
namespace SmartLibrary.Interfaces
{
	internal interface LTIThemeType
	{
		System.Type Designed_For {get;}
	}
}
