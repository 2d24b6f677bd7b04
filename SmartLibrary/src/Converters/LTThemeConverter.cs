using System;
using System.Collections;
using System.ComponentModel;

using SmartLibrary.Interfaces;

namespace SmartLibrary.Converters
{
	/// <summary>
	/// Offers the names of the shared store's themes made for the edited object (a Button or an
	/// LTNotificationBox) as the values of a ThemeName property.
	/// </summary>
	public class LTThemeConverter : StringConverter
	{
		public override bool GetStandardValuesSupported(ITypeDescriptorContext ioContext)
		{
			return true;
		}

		public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext ioContext)
		{
			EnvDTE.ProjectItem lItem = (ioContext != null) ? (EnvDTE.ProjectItem)ioContext.GetService(typeof(EnvDTE.ProjectItem)) : null;
			if (lItem != null)
				LTThemesLibrary.Initialize(lItem.ContainingProject, null);
			else
				LTThemesLibrary.Initialize(null, System.Reflection.Assembly.GetEntryAssembly());

			ArrayList lNames = new ArrayList();
			object lInstance = (ioContext != null) ? ioContext.Instance : null;
			foreach (LTIObject lTheme in LTThemesLibrary.SharedThemesStore)
			{
				LTIThemeType lType = lTheme as LTIThemeType;
				if (lInstance == null || lType == null || lType.Designed_For.IsInstanceOfType(lInstance))
					lNames.Add(lTheme.Name);
			}
			return new StandardValuesCollection(lNames);
		}
	}
}
