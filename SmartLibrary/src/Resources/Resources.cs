/*
 * Declares an empty Resources class in the SmartLibrary.Resources namespace.
 */
namespace SmartLibrary.Resources
{
  class Resources
  {
  }
}
