/*
 * Holds an arc's geometry as the bounding rectangle of its ellipse plus start and sweep angles,
 * exposed as plain get/set properties grouped under a Dimension category for property editors.
 * Clone copies all three together with the inherited name. No drawing or range checks happen here,
 * so any values are kept as given.
 */
namespace SmartLibrary.Objects
{
    #region - Namespaces -
    using System;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.ComponentModel;
    #endregion - Namespaces -

    #region - Class: LTArc -
    /// <summary>
    /// SmartLibrary: Drawing object which repersents an raw arc.
    /// </summary>
    [Serializable]
    public class LTArc : LTObject
    {
        #region - Private Variables -

        /// <summary>
        /// Bounds of the whole ellipse the arc is cut from, not of the arc itself.
        /// </summary>
        private Rectangle ixRectangle;
        private float ixStartAngle;
        /// <summary>
        /// Stored unchecked, so zero, negative or over-360 values reach whatever code reads
        /// SweepAngle.
        /// </summary>
        private float ixSweepAngle;

        #endregion - Private Variables -

        #region - Public Properties -

        [Browsable(true)]
        [CategoryAttribute("Dimension")]
        [DescriptionAttribute("Get/Set A Rectangle structure that represents the rectangular bounds of the ellipse from which the arc is taken. ")]
        public Rectangle Rectangle
        {
            get
            {
                return ixRectangle;
            }
            set
            {
                ixRectangle = value;
            }
        }

        [DescriptionAttribute("Get/Set The starting angle of the arc, measured in degrees clockwise from the x-axis")]
        [Browsable(true)]
        [CategoryAttribute("Dimension")]
        public float StartAngle
        {
            get
            {
                return ixStartAngle;
            }
            set
            {
                ixStartAngle = value;
            }
        }

        [DescriptionAttribute("Get/Set The angle between startAngle and the end of the arc.")]
        [Browsable(true)]
        [CategoryAttribute("Dimension")]
        public float SweepAngle
        {
            get
            {
                return ixSweepAngle;
            }
            set
            {
                ixSweepAngle = value;
            }
        }

        #endregion - Public Properties -

        #region - ICloneable Members -
        /// <summary>
        /// Overrides the Clone function; Implements copy/clone functionality for all directly derived objects.
        /// </summary>
        /// <returns>The new LTArc</returns>
        public override object Clone()
        {
            LTArc obs = new LTArc();
            obs.Name = base.Name;
            // Rebuilt field by field, though Rectangle is a struct, so a plain assignment would
            // give the same independent copy.
            obs.Rectangle = new Rectangle(ixRectangle.X, ixRectangle.Y, ixRectangle.Width, ixRectangle.Height);
            obs.StartAngle = ixStartAngle;
            obs.SweepAngle = ixSweepAngle;

            // Returned as object to satisfy ICloneable, so callers cast back to LTArc.
            return obs;
        }
        #endregion - ICloneable Members -
    }
    #endregion - Class: LTArc -
}
