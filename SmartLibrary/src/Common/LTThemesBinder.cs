using System;
using System.Reflection;
using System.Runtime.Serialization;

namespace SmartLibrary
{
	/// <summary>
	/// Lets a themes file hold only what a themes store is made of: this library's themes and
	/// collections, and the list, bitmap, colour, point, rectangle, size and drawing settings they keep.
	/// Any other type in the file stops the reading with an exception, so a file from someone else
	/// cannot make the formatter build objects of its choice.
	/// </summary>
	internal class LTThemesBinder : SerializationBinder
	{
		private static readonly string[] ixDrawingTypes = {
			"System.Drawing.Bitmap", "System.Drawing.Color", "System.Drawing.Point", "System.Drawing.Rectangle", "System.Drawing.Size",
			"System.Drawing.Drawing2D.CompositingQuality", "System.Drawing.Drawing2D.FillMode", "System.Drawing.Drawing2D.InterpolationMode",
			"System.Drawing.Drawing2D.SmoothingMode", "System.Drawing.Drawing2D.WrapMode", "System.Drawing.Text.TextRenderingHint" };

		public override Type BindToType(string ioAssemblyName, string ioTypeName)
		{
			string lAssembly = new AssemblyName(ioAssemblyName).Name;

			if ((lAssembly == typeof(LTThemesBinder).Assembly.GetName().Name && ioTypeName.StartsWith("SmartLibrary.")) ||
				(lAssembly == "System.Drawing" && Array.IndexOf(ixDrawingTypes, ioTypeName) >= 0) ||
				(lAssembly == "mscorlib" && ioTypeName == "System.Collections.ArrayList"))
			{
				// null: the formatter binds the type as it always does.
				return null;
			}

			throw new SerializationException("A themes store cannot hold the type " + ioTypeName + ".");
		}
	}
}
