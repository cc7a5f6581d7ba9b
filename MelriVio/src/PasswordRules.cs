using System;

namespace MelriVio
{
    /// <summary>
    /// Character classes a password must contain (UserUserControl.IsValidPassword).
    /// </summary>
    [Flags]
    public enum PasswordRules
    {
        LowerCase = 1,
        UpperCase = 2,
        Digit = 4,
        SpecialChar = 8,
    }
}
