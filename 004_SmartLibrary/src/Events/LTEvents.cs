namespace SmartLibrary.Events
{
	// The shape classes import this namespace; the library's event types live in SmartLibrary.Common.
}
