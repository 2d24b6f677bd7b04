/*
 * Adds theme-driven drawing to WinForms Button controls as designer extender properties, keeping
 * all per-button state in hashtables keyed by the Button instance. Setting a non-empty ThemeName
 * registers the button: it attaches event handlers and resolves the name to an LTThemeButton from
 * LTThemesLibrary.SharedThemesStore. Generate hands the theme, the button and any colour,
 * text-offset and vertical-text overrides to LTRenderEngine.DrawButton, caches the returned
 * images, and clips the button to the theme's outline scaled to its size. The Paint handler then
 * draws one cached image for the current state, with the button's own image on top. Between
 * BeginInit and EndInit every handler and setter skips rendering, and EndInit renders each themed
 * button once.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Reflection;
using System.Resources;
using System.Windows.Forms;

using SmartLibrary.Common;
using SmartLibrary.Converters;
using SmartLibrary.Designers;
using SmartLibrary.Interfaces;
using SmartLibrary.Objects;
using SmartLibrary.Serializers;

namespace SmartLibrary
{
	/// <summary>
	/// ProvideProperty makes each Get/Set pair below appear as an extended property on every Button
	/// the designer offers to CanExtend.
	/// </summary>
	[
	Designer(typeof(LTComponentDesigner)),
	DesignerSerializer(typeof(LTButtonExtenderSerializer), typeof(CodeDomSerializer)),

	ProvideProperty("ThemeName",			typeof(Button)),
	ProvideProperty("ImageOffset",			typeof(Button)),
	ProvideProperty("TextOffset",			typeof(Button)),
	ProvideProperty("NormalForeColor",		typeof(Button)),
	ProvideProperty("HoverForeColor",		typeof(Button)),
	ProvideProperty("SelectedForeColor",	typeof(Button)),
	ProvideProperty("ClickedForeColor",		typeof(Button)),
	ProvideProperty("DisabledForeColor",	typeof(Button)),
	ProvideProperty("TextVertical",			typeof(Button)),

	ToolboxItem(true),
	ToolboxBitmap(typeof(LTButtonExtender), "Resources.LTButtonExtender.bmp")
	]
	public class LTButtonExtender : System.ComponentModel.Component, IExtenderProvider, ISupportInitialize, LTIRegenerate
	{
		/// <summary>
		/// Created by InitializeComponent and disposed in Dispose.
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Mouse flags read by the Paint handler to choose a state image; entries exist only for
		/// buttons with a theme name.
		/// </summary>
		private Hashtable ixIsMouseOver			= new Hashtable();
		private Hashtable ixIsMouseDown			= new Hashtable();
		/// <summary>
		/// Holds the array DrawButton returns; Paint reads index 0 as normal, 1 hover, 2 focused, 3
		/// pressed and 4 disabled.
		/// </summary>
		private Hashtable ixOffScreenImages		= new Hashtable();
		/// <summary>
		/// True between BeginInit and EndInit; while set, Generate, the resize logic and every
		/// mouse handler do nothing.
		/// </summary>
		private bool      ixInitializing		= false;
		/// <summary>
		/// TextAlign as of the last Generate, compared in Paint to detect a change that needs new
		/// images.
		/// </summary>
		private Hashtable ixTextAlign			= new Hashtable();
		/// <summary>
		/// Per-button LTImageAlignment that gives the position at which Paint draws Button.Image.
		/// </summary>
		private Hashtable ixImageAlign			= new Hashtable();
		/// <summary>
		/// Flag set and cleared in Paint to decide when the image position is recomputed.
		/// </summary>
		private Hashtable ixImage				= new Hashtable();
		/// <summary>
		/// A button counts as themed when its entry here is non-null; the lookup can store null
		/// when the name is not in the store.
		/// </summary>
		private Hashtable ixThemes				= new Hashtable();
		/// <summary>
		/// Theme name strings, kept separately so Regenerate can re-resolve them against the store.
		/// </summary>
		private Hashtable ixThemeNames			= new Hashtable();

		/// <summary>
		/// Override tables hold an entry only for a non-default value; a missing entry is read as
		/// Point.Empty, Color.Empty or false.
		/// </summary>
		private Hashtable ixImageOffset			= new Hashtable();
		private Hashtable ixTextOffset			= new Hashtable();
		private Hashtable ixNormalForeColor		= new Hashtable();
		private Hashtable ixHoverForeColor		= new Hashtable();
		private Hashtable ixSelectedForeColor	= new Hashtable();
		private Hashtable ixClickedForeColor	= new Hashtable();	
		private Hashtable ixDisabledForeColor	= new Hashtable();
		/// <summary>
		/// Only the presence of a key is read; the stored value is not used.
		/// </summary>
		private Hashtable ixTextVertical		= new Hashtable();

		//---------------------------------------------------------------------

		#region Constructor

		public LTButtonExtender(IContainer container)
		{
			// Adding itself to the container ties the component's disposal to its owner, usually
			// the form.
			container.Add(this);
			InitializeComponent();
		}

		public LTButtonExtender()
		{
			InitializeComponent();
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		private void InitializeComponent()
		{
			components = new System.ComponentModel.Container();
		}

		#endregion

		//---------------------------------------------------------------------

		#region IExtenderProvider

		public bool CanExtend(Object ioTarget)
		{
			// Only Button instances receive the extended properties.
			if (ioTarget is Button)
			{
				return true;
			}

			return false;
		}

		#endregion

		//---------------------------------------------------------------------

		#region Themes

		internal Hashtable Themes
		{
			// Replacing this table changes which buttons every handler treats as themed.
			get
			{
				return this.ixThemes;
			}
			set
			{
				this.ixThemes = value;
			}
		}

		[
		Category("SmartLibrary"),
		Description("Get/Set the theme name of this button."),
		DefaultValue(null),
		TypeConverter(typeof(LTThemeConverter))
		]
		public string GetThemeName(Button ioButton)
		{
			// Null for a button that never received a name, which matches DefaultValue(null).
			return (string) ixThemeNames[ioButton];
		}
		public void SetThemeName(Button ioButton, string ioValue)
		{
			// A null or empty name removes the theme: all per-button state except the offset and
			// colour overrides is dropped, and the handlers are detached.
			if ((ioValue == null) || (ioValue.Length == 0))
			{
				ixThemeNames.Remove(ioButton);
				ixThemes.Remove(ioButton);
				ixIsMouseOver.Remove(ioButton);
				ixIsMouseDown.Remove(ioButton);
				ixOffScreenImages.Remove(ioButton);
				ixTextAlign.Remove(ioButton);
				ixImageAlign.Remove(ioButton);
				ixImage.Remove(ioButton);
				ixTextVertical.Remove(ioButton);

				ioButton.MouseEnter			-= new System.EventHandler(this.ioButton_MouseEnter);
				ioButton.MouseLeave			-= new System.EventHandler(this.ioButton_MouseLeave);
				ioButton.MouseDown			-= new System.Windows.Forms.MouseEventHandler(this.ioButton_MouseDown);
				ioButton.MouseUp			-= new System.Windows.Forms.MouseEventHandler(this.ioButton_MouseUp);				
				ioButton.Paint				-= new System.Windows.Forms.PaintEventHandler(this.ioButton_Paint);
				ioButton.Resize				-= new System.EventHandler(this.ioButton_Resize);
				ioButton.FontChanged		-= new System.EventHandler(this.ioButton_FontChanged);
				ioButton.ForeColorChanged	-= new System.EventHandler(this.ioButton_ForeColorChanged);
				ioButton.TextChanged		-= new System.EventHandler(this.ioButton_TextChanged);

				// The Paint handler is already detached, so this repaint shows the standard button
				// drawing.
				ioButton.Refresh();

				return; // *** unregistered button ***
			}
			ixThemeNames[ioButton] = ioValue;

			ixIsMouseOver[ioButton] = false;
			ixIsMouseDown[ioButton] = false;
			// Five empty slots that Generate fills; until then Paint has no images for this
			// button.
			ixOffScreenImages[ioButton] = new Image[5];
			ixTextAlign[ioButton] = ioButton.TextAlign;
			// The alignment object is stored even without an image, because Paint reads it for
			// every themed button.
			LTImageAlignment lxTemp = new LTImageAlignment();
			if (ioButton.Image != null)
			{
				// A missing offset entry means no offset.
				lxTemp.Offset = (ixImageOffset[ioButton] != null) ? (Point)ixImageOffset[ioButton] : Point.Empty;
				lxTemp.SetAlignment(ioButton.ImageAlign, ioButton.DisplayRectangle, ioButton.Image.Size);
			}
			ixImageAlign[ioButton] = lxTemp;
			// Records whether an image was present at registration, for the check in Paint.
			if (ioButton.Image != null)
			{
				ixImage[ioButton] = true;
			}
			else
			{
				ixImage[ioButton] = false;
			}

			ioButton.MouseEnter			+= new System.EventHandler(this.ioButton_MouseEnter);
			ioButton.MouseLeave			+= new System.EventHandler(this.ioButton_MouseLeave);
			ioButton.MouseDown			+= new System.Windows.Forms.MouseEventHandler(this.ioButton_MouseDown);
			ioButton.MouseUp			+= new System.Windows.Forms.MouseEventHandler(this.ioButton_MouseUp);				
			ioButton.Paint				+= new System.Windows.Forms.PaintEventHandler(this.ioButton_Paint);
			ioButton.Resize				+= new System.EventHandler(this.ioButton_Resize);
			ioButton.FontChanged		+= new System.EventHandler(this.ioButton_FontChanged);
			ioButton.ForeColorChanged	+= new System.EventHandler(this.ioButton_ForeColorChanged);
			ioButton.TextChanged		+= new System.EventHandler(this.ioButton_TextChanged);

			// The name is resolved through the shared store after the library is initialised with
			// the entry assembly; a name the store lacks leaves the button registered but never
			// rendered.
			LTThemesLibrary.Initialize(null, Assembly.GetEntryAssembly());
			Themes[ioButton] = (LTThemeButton)LTThemesLibrary.SharedThemesStore[ioValue];

			// Resize runs first so the button is clamped to the theme's size limits before images
			// are rendered at that size; during initialisation EndInit does both later.
			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				ioButton_Resize(ioButton, null);
				Generate(ioButton);
			}
		}

		[
		Category("SmartLibrary"),
		Description("Moves the button's image couple of pixels in any direction, available only when the button is themed."),
		DefaultValue(typeof(Point), "0,0")
		]
		public Point GetImageOffset(Button ioButton)
		{
			// Reads Point.Empty when no entry is stored.
			if (ixImageOffset[ioButton] != null)
			{
				return (Point)ixImageOffset[ioButton];
			}
			return Point.Empty;
		}
		public void SetImageOffset(Button ioButton, Point ioValue)
		{
			// Point.Empty clears the override instead of storing a zero offset.
			if (ioValue == Point.Empty)
			{
				ixImageOffset.Remove(ioButton);
			}
			else
			{
				ixImageOffset[ioButton] = ioValue;

				if ((Themes[ioButton] != null) && (!ixInitializing))
				{
					Generate(ioButton);
				}
			}

			// The image position is updated separately from Generate because it is used at paint
			// time, not baked into the cached state images, so the button is repainted once it is
			// set. A zero-sized button is skipped.
			if ((ioButton.Image != null) && (ixImageAlign[ioButton] != null) && (Themes[ioButton] != null) && (!ixInitializing) && (ioButton.Width > 0) && (ioButton.Height > 0))
			{
				// The stored alignment object is updated in place with the new offset and the
				// current display rectangle.
				LTImageAlignment lxTemp = (LTImageAlignment)ixImageAlign[ioButton];
				lxTemp.Offset = (ixImageOffset[ioButton] != null) ? (Point)ixImageOffset[ioButton] : Point.Empty;
				lxTemp.SetAlignment(ioButton.ImageAlign, ioButton.DisplayRectangle, ioButton.Image.Size);
				ioButton.Refresh();
			}
		}

		[
		Category("SmartLibrary"),
		Description("Moves the button's text couple of pixels in any direction, available only when the button is themed."),
		DefaultValue(typeof(Point), "0,0")
		]
		public Point GetTextOffset(Button ioButton)
		{
			if (ixTextOffset[ioButton] != null)
			{
				return (Point)ixTextOffset[ioButton];
			}
			return Point.Empty;
		}
		public void SetTextOffset(Button ioButton, Point ioValue)
		{
			// The text offset goes to DrawButton, so it is built into the cached images and needs
			// a full Generate.
			if (ioValue == Point.Empty)
			{
				ixTextOffset.Remove(ioButton);
			}
			else
			{
				ixTextOffset[ioButton] = ioValue;
			}

			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				Generate(ioButton);
			}
		}

		[
		Category("SmartLibrary"),
		Description("Get/Set The button’s text color when the button is in Normal state, if not set the default color will be used."),
		DefaultValue(typeof(Color), "")
		]
		public Color GetNormalForeColor(Button ioButton)
		{
			if (ixNormalForeColor[ioButton] != null)
			{
				return (Color)ixNormalForeColor[ioButton];
			}
			return Color.Empty;
		}
		/// <summary>
		/// Colour overrides are passed to DrawButton for their state, so each change rebuilds all
		/// five images; Color.Empty removes the override and lets the renderer use its default.
		/// </summary>
		public void SetNormalForeColor(Button ioButton, Color ioValue)
		{
			if (ioValue == Color.Empty)
			{
				ixNormalForeColor.Remove(ioButton);
			}
			else
			{
				ixNormalForeColor[ioButton] = ioValue;
			}

			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				Generate(ioButton);
			}
		}

		[
		Category("SmartLibrary"),
		Description("Get/Set The button’s text color when the button is in Hover state, if not set the default color will be used."),
		DefaultValue(typeof(Color), "")
		]
		public Color GetHoverForeColor(Button ioButton)
		{
			if (ixHoverForeColor[ioButton] != null)
			{
				return (Color)ixHoverForeColor[ioButton];
			}
			return Color.Empty;
		}
		public void SetHoverForeColor(Button ioButton, Color ioValue)
		{
			if (ioValue == Color.Empty)
			{
				ixHoverForeColor.Remove(ioButton);
			}
			else
			{
				ixHoverForeColor[ioButton] = ioValue;
			}

			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				Generate(ioButton);
			}
		}

		[
		Category("SmartLibrary"),
		Description("Get/Set The button’s text color when the button is in Selected state, if not set the default color will be used."),
		DefaultValue(typeof(Color), "")
		]
		public Color GetSelectedForeColor(Button ioButton)
		{
			if (ixSelectedForeColor[ioButton] != null)
			{
				return (Color)ixSelectedForeColor[ioButton];
			}
			return Color.Empty;
		}
		public void SetSelectedForeColor(Button ioButton, Color ioValue)
		{
			if (ioValue == Color.Empty)
			{
				ixSelectedForeColor.Remove(ioButton);
			}
			else
			{
				ixSelectedForeColor[ioButton] = ioValue;
			}

			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				Generate(ioButton);
			}
		}

		[
		Category("SmartLibrary"),
		Description("Get/Set The button’s text color when the button is in Clicked state, if not set the default color will be used."),
		DefaultValue(typeof(Color), "")
		]
		public Color GetClickedForeColor(Button ioButton)
		{
			if (ixClickedForeColor[ioButton] != null)
			{
				return (Color)ixClickedForeColor[ioButton];
			}
			return Color.Empty;
		}
		public void SetClickedForeColor(Button ioButton, Color ioValue)
		{
			if (ioValue == Color.Empty)
			{
				ixClickedForeColor.Remove(ioButton);
			}
			else
			{
				ixClickedForeColor[ioButton] = ioValue;
			}

			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				Generate(ioButton);
			}
		}

		[
		Category("SmartLibrary"),
		Description("Get/Set The button’s text color when the button is in Disabled state, if not set the default color will be used."),
		DefaultValue(typeof(Color), "")
		]
		public Color GetDisabledForeColor(Button ioButton)
		{
			if (ixDisabledForeColor[ioButton] != null)
			{
				return (Color)ixDisabledForeColor[ioButton];
			}
			return Color.Empty;
		}
		public void SetDisabledForeColor(Button ioButton, Color ioValue)
		{
			if (ioValue == Color.Empty)
			{
				ixDisabledForeColor.Remove(ioButton);
			}
			else
			{
				ixDisabledForeColor[ioButton] = ioValue;
			}

			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				Generate(ioButton);
			}
		}

		[
		Category("SmartLibrary"),
		Description("Get/Set he button’s text direction (horizontal, or vertical."),
		DefaultValue(false)
		]
		public bool GetTextVertical(Button ioButton)
		{
			// Any stored entry counts as vertical.
			if (ixTextVertical[ioButton] == null)
			{
				return false;
			}
			return true;
		}
		public void SetTextVertical(Button ioButton, bool ioValue)
		{
			// False removes the entry, so vertical text is true exactly when a key exists.
			if (!ioValue)
			{
				ixTextVertical.Remove(ioButton);
			}
			else
			{
				ixTextVertical[ioButton] = ioValue;
			}

			if ((Themes[ioButton] != null) && (!ixInitializing))
			{
				Generate(ioButton);
			}
		}

		#endregion

		//---------------------------------------------------------------------

		#region MouseEvents

		private void ioButton_MouseEnter(Object ioSender, EventArgs ioEvent)
		{
			// Refresh repaints at once, so Paint picks the hover image without waiting for the
			// next paint message.
			if ((ixThemes[ioSender] != null) && (!ixInitializing))
			{
				ixIsMouseOver[ioSender] = true;

				((Button)ioSender).Refresh();
			}
		}

		private void ioButton_MouseLeave(Object ioSender, EventArgs ioEvent)
		{
			if ((ixThemes[ioSender] != null) && (!ixInitializing))
			{
				ixIsMouseOver[ioSender] = false;

				((Button)ioSender).Refresh();
			}
		}

		private void ioButton_MouseDown(Object ioSender, MouseEventArgs ioEvent)
		{
			if ((ixThemes[ioSender] != null) && (!ixInitializing))
			{
				// Only the primary button counts: left when buttons are not swapped, right when
				// they are; other buttons leave the pressed flag unchanged.
				if ((((ioEvent.Button == MouseButtons.Left)  && !SystemInformation.MouseButtonsSwapped) ||
					( (ioEvent.Button == MouseButtons.Right) && SystemInformation.MouseButtonsSwapped)))
				{
					ixIsMouseDown[ioSender] = true;

					((Button)ioSender).Refresh();
				}
			}
		}

		private void ioButton_MouseUp(Object ioSender, MouseEventArgs ioEvent)
		{
			if ((ixThemes[ioSender] != null) && (!ixInitializing))
			{
				if ((((ioEvent.Button == MouseButtons.Left)  && !SystemInformation.MouseButtonsSwapped) ||
					( (ioEvent.Button == MouseButtons.Right) && SystemInformation.MouseButtonsSwapped)))
				{
					// Clearing the flag returns Paint to the hover, focused or normal image.
					ixIsMouseDown[ioSender] = false;

					((Button)ioSender).Refresh();
				}
			}
		}

		#endregion

		//---------------------------------------------------------------------

		#region Events

		private void ioButton_Resize(Object ioSender, EventArgs ioEvent)
		{
			// Keeps the button within the theme's limits; a limit of zero or less means no limit
			// on that side.
			LTThemeButton lxTheme = (LTThemeButton)ixThemes[ioSender];
			Button lxButton = (Button)ioSender;

			if ((lxTheme != null) && (!ixInitializing) && (lxButton.Width > 0) && (lxButton.Height > 0))
			{
				// resize
				if (lxTheme.Maximum_Width > 0 && lxButton.Width > lxTheme.Maximum_Width)
				{
					lxButton.Width = lxTheme.Maximum_Width;
				}
				// Minimum is applied after maximum, so if a theme sets minimum 80 and maximum 60,
				// a width of 100 becomes 60 and then 80.
				if (lxTheme.Minimum_Width > 0 && lxButton.Width < lxTheme.Minimum_Width)
				{
					lxButton.Width = lxTheme.Minimum_Width;
				}
				if (lxTheme.Maximum_Height > 0 && lxButton.Height > lxTheme.Maximum_Height)
				{
					lxButton.Height = lxTheme.Maximum_Height;
				}
				if (lxTheme.Minimum_Height > 0 && lxButton.Height < lxTheme.Minimum_Height)
				{
					lxButton.Height = lxTheme.Minimum_Height;
				}

				// reposition image
				LTImageAlignment lxTemp = (LTImageAlignment)ixImageAlign[lxButton];
				// The image position depends on DisplayRectangle, so it is recomputed after the
				// size may have changed.
				if (lxTemp != null && lxButton.Image != null)
				{
					lxTemp.Offset = (ixImageOffset[lxButton] != null) ? (Point)ixImageOffset[lxButton] : Point.Empty;
					lxTemp.SetAlignment(lxButton.ImageAlign, lxButton.DisplayRectangle, lxButton.Image.Size);
				}

				// New images are rendered for the final, clamped size.
				Generate(lxButton);
			}
		}

		/// <summary>
		/// Font, ForeColor and Text are built into the cached images, so each change rebuilds them.
		/// </summary>
		private void ioButton_FontChanged(Object ioSender, EventArgs ioEvent)
		{
			if ((ixThemes[ioSender] != null) && (!ixInitializing))
			{
				Generate((Button)ioSender);
			}
		}

		private void ioButton_ForeColorChanged(Object ioSender, EventArgs ioEvent)
		{
			if ((ixThemes[ioSender] != null) && (!ixInitializing))
			{
				Generate((Button)ioSender);
			}
		}

		private void ioButton_TextChanged(Object ioSender, EventArgs ioEvent)
		{
			if ((ixThemes[ioSender] != null) && (!ixInitializing))
			{
				Generate((Button)ioSender);
			}
		}

		#endregion

		//---------------------------------------------------------------------

		#region ISupportInitialize

		public void BeginInit()
		{
			// Expected to be called before properties are set in bulk, as designer-generated code
			// does, and followed by EndInit.
			this.ixInitializing = true;
		}

		/// <summary>
		/// Properties set during initialisation skipped rendering and resizing, so every themed
		/// button is fitted to its theme's size limits, its image placed, and generated once here,
		/// now that all values are in place.
		/// </summary>
		public void EndInit()
		{
			this.ixInitializing = false;

			// Buttons whose theme lookup gave null are visited too, but both calls return without
			// effect for them.
			foreach (DictionaryEntry de in this.ixThemes)
			{
				ioButton_Resize(de.Key, null);
				Generate((Button)de.Key);
			}
		}

		#endregion

		//---------------------------------------------------------------------
		
		#region Visual

		public void Regenerate()
		{
			// Re-resolves every named button against the shared store, so buttons pick up a theme
			// that was added or replaced there since they were named.
			foreach (DictionaryEntry de in this.ixThemeNames)
			{
				Button lxButton = (Button)de.Key;
				// A name no longer in the store leaves the button's theme entry null, so handlers
				// stop drawing it.
				Themes[lxButton] = (LTThemeButton)LTThemesLibrary.SharedThemesStore[(string)de.Value];

				if (Themes[de.Key] != null)
				{
					ioButton_Resize(lxButton, null);
					Generate(lxButton);
				}
			}
		}

		/// <summary>
		/// Rebuilds a button's cached images and its clipping region, then repaints; it does
		/// nothing for an unthemed or zero-sized button or during initialisation.
		/// </summary>
		private void Generate(Button ioButton)
		{
			LTThemeButton lxTheme = (LTThemeButton)ixThemes[ioButton];

			if ((lxTheme != null) && (!ixInitializing) && (ioButton.Width > 0) && (ioButton.Height > 0))
			{
				// The previous images are kept until the new ones are stored, then released below.
				Image[] lxOldImages = (Image[])this.ixOffScreenImages[ioButton];
				this.ixOffScreenImages[ioButton] = LTRenderEngine.DrawButton(
					lxTheme,
					ioButton,

					// overrides
					(ixNormalForeColor[ioButton] != null)		? (Color)ixNormalForeColor[ioButton]		: Color.Empty,
					(ixHoverForeColor[ioButton] != null)		? (Color)ixHoverForeColor[ioButton]			: Color.Empty,
					(ixSelectedForeColor[ioButton] != null)		? (Color)ixSelectedForeColor[ioButton]		: Color.Empty,
					(ixClickedForeColor[ioButton] != null)		? (Color)ixClickedForeColor[ioButton]		: Color.Empty,
					(ixDisabledForeColor[ioButton] != null)		? (Color)ixDisabledForeColor[ioButton]		: Color.Empty,
					(ixTextOffset[ioButton] != null)			? (Point)ixTextOffset[ioButton]				: Point.Empty,
					(ixTextVertical[ioButton] != null));

				// The images they replace are released.
				if (lxOldImages != null)
					foreach (Image lxImage in lxOldImages)
						if (lxImage != null)
							lxImage.Dispose();

				// A region is built only when the theme has an outline and a non-zero base size,
				// which also rules out dividing by zero in the scaling below.
				if (lxTheme.Path.Count > 0 && lxTheme.Base_Width > 0 && lxTheme.Base_Height > 0)
				{
					GraphicsPath lxPath = new GraphicsPath();

					foreach (LTObject lxItem in lxTheme.Path)
					{
						// Items are matched by exact type, so subclasses of LTLine, LTArc or
						// LTEllipse and other item types add nothing to the path.
						if (lxItem.GetType() == typeof(LTLine))
						{
							int liStartX = ((LTLine)lxItem).Start.X;
							int liStartY = ((LTLine)lxItem).Start.Y;
							int liEndX = ((LTLine)lxItem).End.X;
							int liEndY = ((LTLine)lxItem).End.Y;

							// Theme coordinates are scaled from the base size with integer
							// arithmetic, multiplying before dividing; with base width 100 and
							// button width 150, X 33 becomes 4950 / 100 = 49, truncated.
							liStartX = liStartX * ioButton.Width / lxTheme.Base_Width;
							liStartY = liStartY * ioButton.Height / lxTheme.Base_Height;
							liEndX = liEndX * ioButton.Width / lxTheme.Base_Width;
							liEndY = liEndY * ioButton.Height / lxTheme.Base_Height;

							lxPath.AddLine(liStartX, liStartY, liEndX, liEndY);
						}
						if (lxItem.GetType() == typeof(LTArc))
						{
							int liX = ((LTArc)lxItem).Rectangle.X;
							int liY = ((LTArc)lxItem).Rectangle.Y;
							int liWidth = ((LTArc)lxItem).Rectangle.Width;
							int liHeight = ((LTArc)lxItem).Rectangle.Height;
							liX = liX * ioButton.Width / lxTheme.Base_Width;
							liY = liY * ioButton.Height / lxTheme.Base_Height;
							liWidth = liWidth * ioButton.Width / lxTheme.Base_Width;
							liHeight = liHeight * ioButton.Height / lxTheme.Base_Height;

							// Only the bounding rectangle is scaled; start and sweep angles are
							// used as stored.
							lxPath.AddArc(liX, liY, liWidth, liHeight, ((LTArc)lxItem).StartAngle, ((LTArc)lxItem).SweepAngle);
						}
						if (lxItem.GetType() == typeof(LTEllipse))
						{
							int liX = ((LTEllipse)lxItem).Rectangle.X;
							int liY = ((LTEllipse)lxItem).Rectangle.Y;
							int liWidth = ((LTEllipse)lxItem).Rectangle.Width;
							int liHeight = ((LTEllipse)lxItem).Rectangle.Height;
							liX = liX * ioButton.Width / lxTheme.Base_Width;
							liY = liY * ioButton.Height / lxTheme.Base_Height;
							liWidth = liWidth * ioButton.Width / lxTheme.Base_Width;
							liHeight = liHeight * ioButton.Height / lxTheme.Base_Height;

							lxPath.AddEllipse(liX, liY, liWidth, liHeight);
						}
					}
					// The theme's fill mode decides whether overlapping figures in the outline are
					// inside the region.
					lxPath.FillMode = lxTheme.Path_FillMode;

					// Setting the region clips both painting and mouse hit-testing to the scaled
					// outline. The path and the region it replaces are released.
					Region lxOldRegion = ioButton.Region;
					ioButton.Region = new Region(lxPath);
					lxPath.Dispose();
					if (lxOldRegion != null)
						lxOldRegion.Dispose();
				}

				// Recording the alignment the images were built with stops Paint from regenerating
				// until TextAlign changes again.
				ixTextAlign[ioButton] = ioButton.TextAlign;
				ioButton.Refresh();
			}
		}

		/// <summary>
		/// Draws the cached image for the current state over the whole display rectangle, then the
		/// button's own image, and regenerates first if TextAlign changed since the last Generate.
		/// </summary>
		private void ioButton_Paint(Object ioSender, PaintEventArgs ioEvent)
		{
			LTThemeButton lxTheme = (LTThemeButton)ixThemes[ioSender];
			Button lxButton = (Button)ioSender;

			if ((lxTheme != null) && (!ixInitializing) && (lxButton.Width > 0) && (lxButton.Height > 0))
			{
				LTImageAlignment lxTemp = (LTImageAlignment)ixImageAlign[lxButton];

				// text align changed
				if ((ContentAlignment)ixTextAlign[lxButton] != lxButton.TextAlign)
				{
					Generate(lxButton);
				}
				// image align changed
				if (lxButton.Image != null && lxTemp.ImageAlign != lxButton.ImageAlign)
				{
					lxTemp.Offset = (ixImageOffset[lxButton] != null) ? (Point)ixImageOffset[lxButton] : Point.Empty;
					lxTemp.SetAlignment(lxButton.ImageAlign, lxButton.DisplayRectangle, lxButton.Image.Size);
				}
				// image changed
				if (!((bool)ixImage[lxButton]) && (lxButton.Image != null))
				{
					lxTemp.Offset = (ixImageOffset[lxButton] != null) ? (Point)ixImageOffset[lxButton] : Point.Empty;
					lxTemp.SetAlignment(lxButton.ImageAlign, lxButton.DisplayRectangle, lxButton.Image.Size);
					ixImage[lxButton] = true;
				}
				else
				{
					ixImage[lxButton] = false;
				}

				// The theme's quality settings apply to both DrawImage calls below.
				ioEvent.Graphics.SmoothingMode			= lxTheme.SmoothingMode;
				ioEvent.Graphics.TextRenderingHint		= lxTheme.TextRenderingHint;
				ioEvent.Graphics.CompositingQuality	= lxTheme.CompositingQuality;
				ioEvent.Graphics.InterpolationMode		= lxTheme.InterpolationMode;

				// Disabled takes priority, then pressed, hover, focused and normal; for example,
				// pressing a focused button under the mouse shows index 3.
				if (lxButton.Enabled)
				{
					if ((bool)this.ixIsMouseDown[ioSender])
					{
						ioEvent.Graphics.DrawImage(((Bitmap[])ixOffScreenImages[ioSender])[3], lxButton.DisplayRectangle);
					}
					else if ((bool)this.ixIsMouseOver[ioSender])
					{
						ioEvent.Graphics.DrawImage(((Bitmap[])ixOffScreenImages[ioSender])[1], lxButton.DisplayRectangle);
					}
					else if (lxButton.Focused)
					{
						ioEvent.Graphics.DrawImage(((Bitmap[])ixOffScreenImages[ioSender])[2], lxButton.DisplayRectangle);
					}
					else
					{
						ioEvent.Graphics.DrawImage(((Bitmap[])ixOffScreenImages[ioSender])[0], lxButton.DisplayRectangle);
					}
				}
				else
				{
					ioEvent.Graphics.DrawImage(((Bitmap[])ixOffScreenImages[ioSender])[4], lxButton.DisplayRectangle);
				}

				// The button's image is drawn separately from the cached images, which is why an
				// image-offset change needs only a repaint.
				if (lxButton.Image != null)
				{
					ioEvent.Graphics.DrawImage(lxButton.Image, lxTemp.ImagePosition);
				}
			}
		}

		#endregion
	}
}
