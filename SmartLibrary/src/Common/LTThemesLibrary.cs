using System;
using System.IO;
using System.Reflection;
using System.Runtime.Serialization.Formatters.Binary;

using SmartLibrary.Collections;

namespace SmartLibrary
{
	/// <summary>
	/// The shared themes store: at design time the project's SmartLibrary.themes file, at run time the
	/// same file embedded in the entry assembly. It is loaded once, is never null and loading never throws,
	/// because it runs inside every form's InitializeComponent.
	/// </summary>
	public class LTThemesLibrary
	{
		public static bool ixIsInitialized = false;

		private static LTIObjectCollection ixSharedThemesStore = new LTIObjectCollection();

		public static LTIObjectCollection SharedThemesStore
		{
			get { return ixSharedThemesStore; }
		}

		/// <summary>
		/// Loads the store from the project folder's SmartLibrary.themes when a project is given, else
		/// from the assembly's embedded resource whose name ends in SmartLibrary.themes. Without either,
		/// or when loading fails, the store is left empty.
		/// </summary>
		public static void Initialize(EnvDTE.Project ioProject, Assembly ioAssembly)
		{
			if (ixIsInitialized)
				return;

			LTIObjectCollection lThemes = null;
			try
			{
				if (ioProject != null)
				{
					string lFile = ioProject.Properties.Item("FullPath").Value.ToString() + "SmartLibrary.themes";
					if (File.Exists(lFile))
						using (Stream lStream = File.OpenRead(lFile))
							lThemes = (LTIObjectCollection)new BinaryFormatter { Binder = new LTThemesBinder() }.Deserialize(lStream);
				}
				else if (ioAssembly != null)
				{
					foreach (string lName in ioAssembly.GetManifestResourceNames())
					{
						if (lName.EndsWith("SmartLibrary.themes"))
						{
							using (Stream lStream = ioAssembly.GetManifestResourceStream(lName))
								lThemes = (LTIObjectCollection)new BinaryFormatter().Deserialize(lStream);
							break;
						}
					}
				}
			}
			catch (Exception)
			{
				lThemes = null;
			}

			ixSharedThemesStore = lThemes ?? new LTIObjectCollection();
			ixIsInitialized = true;
		}
	}
}
