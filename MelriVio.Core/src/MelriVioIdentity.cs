/*
 * Carries the numeric user id beside the name, and reports itself authenticated, with type
 * "MelriVio", whatever values it holds.
 */
using System.Security.Principal;

namespace MelriVio
{
  /// <summary>The identity of a logged-on MelriVio user (User.Authenticate).</summary>
  public class MelriVioIdentity : IIdentity
  {
    public MelriVioIdentity(int userId, string name)
    {
      UserId = userId;
      Name = name;
    }

    public int UserId { get; private set; }
    public string Name { get; private set; }
    public string AuthenticationType { get { return "MelriVio"; } }
    public bool IsAuthenticated { get { return true; } }
  }
}
