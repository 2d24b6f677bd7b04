namespace SmartLibrary.Objects
{
    #region - Namespaces -
    using System;
    using SmartLibrary.Interfaces;
    using System.ComponentModel;
    using System.Drawing.Drawing2D;
    #endregion - Namespaces -

    #region - Class: LTObject -
    /// <summary>
    /// defines a base object which can be used in a more specific way
    /// </summary>
    [Serializable]
    public class LTObject : LTIObject, ICloneable
    {
        #region - Private Variables -

        /// <summary>
        /// holds an internal value of the object - Name
        /// </summary>
        private string ixName = "";

        #endregion - Private Variables -

        #region - Public Properties -

        /// <summary>
        /// The category text starts with "1: " so the property grid, which sorts categories
        /// alphabetically, lists General ahead of the shape categories.
        /// </summary>
        [CategoryAttribute("1: General")]
        [DescriptionAttribute("Get / set the object’s name.")]
        [Browsable(true)]
        public string Name
        {
            get
            {
                // Never returns null unless null is assigned, because the field starts as an empty
                // string.
                return ixName;
            }
            set
            {
                ixName = value;
            }
        }

        #endregion - Public Properties -

        #region - Public Methods -

        #region - ICloneable Members -
        /// <summary>
        /// Implements copy/clone functionality for all directly derived objects.
        /// </summary>
        /// <returns>The new LTObject</returns>
        public virtual object Clone()
        {
            // Builds a plain LTObject, so a derived class that does not override Clone would lose
            // its type and geometry when copied.
            LTObject obs = new LTObject();
            // A string is immutable, so sharing the reference still gives an independent copy.
            obs.Name = ixName;

            return obs;
        }
        #endregion - ICloneable Members -

        #endregion - Public Methods -

    }
    #endregion - Class: LTObject -


}
