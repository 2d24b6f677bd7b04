namespace SmartLibrary.Objects
{
    #region - Namespaces -
    using System;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.ComponentModel;
    using System.ComponentModel.Design;
    #endregion - Namespaces -

    #region - Class: LTLine -

    /// <summary>
    /// Defines a line object
    /// </summary>
    [Serializable]
    public class LTLine : LTObject
    {
        #region - Private Variables -

        /// <summary>
        /// holds an internal value of the start point
        /// </summary>
        private Point ixStart = Point.Empty;

        /// <summary>
        /// holds an internal value of the end point
        /// </summary>
        private Point ixEnd = Point.Empty;

        #endregion - Private Variables -

        #region - Constructors -

        /// <summary>
        /// The basic constructor
        /// </summary>
        public LTLine()
        {
        }

        /// <summary>
        /// Default Line constructor
        /// </summary>
        /// <param name="ioStart">starting point of the line</param>
        /// <param name="ioEnd">end point of the line</param>
        public LTLine(Point ioStart, Point ioEnd)
        {
            // Point is a struct, so the line keeps its own copies of both points and later changes
            // to the arguments do not affect it.
            ixStart = ioStart;
            ixEnd = ioEnd;
        }

        /// <summary>
        /// Complete Line constructor
        /// </summary>
        /// <param name="ioX1">Start point's X position</param>
        /// <param name="ioY1">Start point's Y position</param>
        /// <param name="ioX2">End point's X position</param>
        /// <param name="ioY2">End point's Y position</param>
        public LTLine(
            int ioX1,
            int ioY1,
            int ioX2,
            int ioY2)
        {
            // Assigning members one by one works here because ixStart and ixEnd are fields; the
            // same assignment through the Start or End property would change only a temporary copy
            // and be rejected.
            ixStart.X = ioX1;
            ixStart.Y = ioY1;
            ixEnd.X = ioX2;
            ixEnd.Y = ioY2;
        }

        #endregion - Constructors -

        #region - Public Properties -

        /// <summary>
        /// Unlike the other shapes, these properties carry no Browsable attribute and rely on the
        /// default, which still shows them in the grid.
        /// </summary>
        [DescriptionAttribute("Get/Set the line’s start point.")]
        [CategoryAttribute("Coordinates")]
        public Point Start
        {
            // Returns a copy of the point, so callers changing X or Y on the result leave the line
            // unchanged; assign a whole new Point to move it.
            get
            {
                return ixStart;
            }
            set
            {
                ixStart = value;
            }
        }

        [DescriptionAttribute("Get/Set the line’s end point.")]
        [CategoryAttribute("Coordinates")]
        public Point End
        {
            get
            {
                return ixEnd;
            }
            set
            {
                ixEnd = value;
            }
        }

        #endregion - Public Properties -

        #region - ICloneable Members -
        /// <summary>
        /// Implements copy/clone functionality for all directly derived objects.
        /// </summary>
        /// <returns>The new LTLine</returns>
        public override object Clone()
        {
            // Uses the two-point constructor, so both endpoints are copied by value and the clone
            // shares no state with this line.
            LTLine obs = new LTLine(ixStart, ixEnd);
            // The name is set after construction because none of the constructors accept one.
            obs.Name = base.Name;
            return obs;
        }
        #endregion - ICloneable Members -
    }
    #endregion - Class: LTLine -
}
