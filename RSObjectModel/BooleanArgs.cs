/*
 * Event argument holding a success flag and a message; the ref Close overload in Application
 * produces one with Success true and an empty message.
 */
using System;

namespace RSObjectModel
{
    public class BooleanArgs : EventArgs
    {
        #region Public Fields

        public bool Success;
        public string Message;
        
        #endregion

        #region Class Constructor

        public BooleanArgs(bool success, string message)
        {
            Success = success;
            Message = message;
        } 

        #endregion

    }
}
