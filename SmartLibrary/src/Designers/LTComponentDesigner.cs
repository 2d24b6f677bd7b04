using System;
using System.ComponentModel.Design;

using SmartLibrary.Common;
using SmartLibrary.Editors;
using SmartLibrary.Interfaces;

namespace SmartLibrary.Designers
{
	/// <summary>
	/// Designer of LTButtonExtender and LTNotificationBox: its commands open the themes editor on the
	/// edited project, then redraw the component with the edited themes, and the about box.
	/// </summary>
	public class LTComponentDesigner : ComponentDesigner
	{
		private DesignerVerbCollection ixVerbs;

		public override DesignerVerbCollection Verbs
		{
			get
			{
				if (ixVerbs == null)
				{
					ixVerbs = new DesignerVerbCollection();
					ixVerbs.Add(new DesignerVerb("Themes Editor...", new EventHandler(OnThemesEditor)));
					ixVerbs.Add(new DesignerVerb("About SmartLibrary...", new EventHandler(OnAbout)));
				}
				return ixVerbs;
			}
		}

		private void OnThemesEditor(object ioSender, EventArgs ioEvent)
		{
			LTThemesEditorForm lEditor = new LTThemesEditorForm();
			EnvDTE.ProjectItem lItem = (EnvDTE.ProjectItem)GetService(typeof(EnvDTE.ProjectItem));
			if (lItem != null)
				lEditor.DTEProject = lItem.ContainingProject;
			lEditor.ShowDialog();

			if (Component is LTIRegenerate)
				((LTIRegenerate)Component).Regenerate();
		}

		private void OnAbout(object ioSender, EventArgs ioEvent)
		{
			new LTAboutBox().ShowDialog();
		}
	}
}
