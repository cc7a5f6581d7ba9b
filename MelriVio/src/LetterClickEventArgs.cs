using System;

namespace MelriVio
{
    /// <summary>
    /// The entry clicked on the A-Z bar: a letter, or "All".
    /// </summary>
    public class LetterClickEventArgs : EventArgs
    {
        public LetterClickEventArgs(string value)
        {
            Value = value;
        }

        public string Value { get; private set; }
    }
}
