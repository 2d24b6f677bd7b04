namespace SmartLibrary.Objects
{
    #region - Namespaces -
    using System;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    #endregion - Namespaces -

    #region - Class: LTEllipse -
    /// <summary>
    /// SmartLibrary: Drawing object which repersents an raw ellipse.
    /// </summary>
    [Serializable]
    public class LTEllipse : LTObject
    {
        #region - Private Variables -

        /// <summary>
        /// Rectangle structure that represents the rectangular bounds of the ellipse.
        /// </summary>
        private Rectangle ixRectangle;

        #endregion - Private Variables -

        #region - Public Properties -

        /// <summary>
        /// Rectangle structure that represents the rectangular bounds of the ellipse.
        /// </summary>
        [Browsable(true)]
        [CategoryAttribute("Dimension")]
        [DescriptionAttribute("Get/Set A Rectangle structure that represents the rectangular bounds of the ellipse.")]
        public Rectangle Rectangle
        {
            get
            {
                return ixRectangle;
            }
            set
            {
                // No validation is done here, so negative width or height is stored as given.
                ixRectangle = value;
            }
        }

        #endregion - Public Properties -

        #region - Public Methods -

        #region - ICloneable Members -
        /// <summary>
        /// Implements copy/clone functionality for LTEllipse.
        /// </summary>
        /// <returns>The new LTEllipse</returns>
        public override object Clone()
        {
            // Overrides the base Clone so the copy stays an LTEllipse and keeps its bounds;
            // without it only the name would be copied.
            LTEllipse obs = new LTEllipse();
            obs.Name = base.Name;
            // Copies the bounds member by member; a Rectangle with zero width or height is copied
            // just as it stands.
            obs.Rectangle = new Rectangle(ixRectangle.X, ixRectangle.Y, ixRectangle.Width, ixRectangle.Height);
            return obs;
        }
        #endregion - ICloneable Members -

        #endregion - Public Methods -

    }
    #endregion - Class: LTEllipse -
}
