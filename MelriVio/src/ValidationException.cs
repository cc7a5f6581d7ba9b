using System;

namespace MelriVio
{
    /// <summary>
    /// Thrown by ValidateItem and ValidateDelete; the message is shown to the user as is.
    /// </summary>
    [Serializable]
    public class ValidationException : Exception
    {
        public ValidationException(string message)
            : base(message)
        {
        }
    }
}
