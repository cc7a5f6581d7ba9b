/*
 * Shared three-way active-state filter enum and a parameterless void delegate.
 */
using MelriVio.Data;
using MelriVio.LicenceService;
using MelriVio.Properties;

namespace MelriVio
{
  public enum ActiveFilter
  {
    All,
    Active,
    Inactive
  }

  public delegate void InvokeHandler();
}
