// Stand-in for the rest of the XtremeShortcutBar type library: only the types the interop source in XtremeShortcutBar/src names (compile-only).
namespace XtremeShortcutBar
{
    public interface ShortcutBarItem { }
    public interface _DShortcutBarEvents { }
    public interface _DShortcutBarEvents_Event { }
    public delegate void _DShortcutBarEvents_SelectedChangedEventHandler(ShortcutBarItem item);
    public delegate void _DShortcutBarEvents_ExpandButtonDownEventHandler(out bool cancel);
    public delegate void _DShortcutBarEvents_SelectedChangingEventHandler(ShortcutBarItem item, out bool cancel);
    public delegate void _DShortcutBarEvents_MouseUpEventHandler(short button, short shift, int x, int y);
    public delegate void _DShortcutBarEvents_HighlightedChangedEventHandler();
    public delegate void _DShortcutBarEvents_ClientSizeChangedEventHandler();
    public interface _DShortcutCaptionEvents { }
    public interface _DShortcutCaptionEvents_Event { }
    public delegate void _DShortcutCaptionEvents_MouseUpEventHandler(short button, short shift, int x, int y);
    public delegate void _DShortcutCaptionEvents_MouseDownEventHandler(short button, short shift, int x, int y);
    public interface ColorManager : IColorManager { }
    public enum XTPColorManagerColor { }
    public enum XTPCurrentSystemTheme { }
    public enum XTPToolTipIcon { }
    public enum XTPImageState { }
    public interface ImageManagerIcons { }
    public interface ImageManagerIcon { }

    // The interop source's Dispose() methods call Finalize() directly (CS0245); this part gives the call a method to bind to.
    internal sealed partial class _DShortcutBarEvents_EventProvider { private void Finalize() { } }
    internal sealed partial class _DShortcutCaptionEvents_EventProvider { private void Finalize() { } }
}
