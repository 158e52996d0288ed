using System;

namespace RSObjectModel
{
    /// <summary>
    /// Reply to a close query; handlers set the flags through the ref argument. All start false.
    /// </summary>
    public class DialogResultArgs : EventArgs
    {
        #region Public Properties

        /// <summary>
        /// True for Yes
        /// </summary>
        public bool Yes;

        /// <summary>
        /// True for No
        /// </summary>
        public bool No;

        /// <summary>
        /// True for Cancel
        /// </summary>
        public bool Cancel;
        #endregion

        #region Class Constructor

        public DialogResultArgs()
        {
        } 

        #endregion

    }
}
