/*
 * Connects the shortcut bar's and its caption's COM connection-point events to .NET delegates, and
 * declares dispatch interfaces for color, tooltip and image-manager objects. Each event provider
 * looks up one connection point on the wrapped container the first time a handler is added. After
 * that, every added handler gets a new sink helper, which is advised to that connection point and
 * kept in a list with its cookie. The COM source calls each sink's interface methods, and a sink
 * forwards only to the one delegate it was given. Removing the last handler releases the
 * connection point, so a later add looks it up again.
 */
namespace XtremeShortcutBar
{
  using System;
  using System.Runtime.InteropServices;
  using System.Runtime.CompilerServices;
  using System.Collections;
  using System.Runtime.InteropServices.ComTypes;

// Helpers to provide client with strongly-typed event delegates and handle IConnectionPoint stuff.

// Helper for Events from Interface XtremeShortcutBar._DShortcutBarEvents
[TypeLibType(TypeLibTypeFlags.FHidden)]
[ClassInterface(ClassInterfaceType.None)]
public sealed class _DShortcutBarEvents_SinkHelper: _DShortcutBarEvents
{
        /// <summary>
        /// Cookie returned by Advise for this sink. It stays 0 until the provider advises the sink,
        /// and the provider passes it to Unadvise when the handler is removed.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The provider's add methods set exactly one of these fields per helper. The others stay
        /// null, so the matching event methods do nothing for this sink.
        /// </summary>
        public _DShortcutBarEvents_SelectedChangedEventHandler m_SelectedChangedDelegate;
        public _DShortcutBarEvents_ExpandButtonDownEventHandler m_ExpandButtonDownDelegate;
        public _DShortcutBarEvents_SelectedChangingEventHandler m_SelectedChangingDelegate;
        public _DShortcutBarEvents_MouseUpEventHandler m_MouseUpDelegate;
        public _DShortcutBarEvents_HighlightedChangedEventHandler m_HighlightedChangedDelegate;
        public _DShortcutBarEvents_ClientSizeChangedEventHandler m_ClientSizeChangedDelegate;

/// <summary>
/// Called by the COM source for every advised sink. A sink created for a different event has no
/// delegate here and drops the call.
/// </summary>
public 
    void SelectedChanged(XtremeShortcutBar.ShortcutBarItem item)
    {
        if(m_SelectedChangedDelegate != null)
            m_SelectedChangedDelegate(item);
    }

/// <summary>
/// The delegate takes cancel as out, so a handler must assign it, and that value goes back to the
/// COM caller. With no handler, the caller's value comes back unchanged.
/// </summary>
public 
    void ExpandButtonDown(ref bool cancel)
    {
        if(m_ExpandButtonDownDelegate != null)
            m_ExpandButtonDownDelegate(out cancel);
    }

/// <summary>
/// Same cancel handling as ExpandButtonDown; the item is passed through as received.
/// </summary>
public 
    void SelectedChanging(XtremeShortcutBar.ShortcutBarItem item, ref bool cancel)
    {
        if(m_SelectedChangingDelegate != null)
            m_SelectedChangingDelegate(item, out cancel);
    }

/// <summary>
/// Button, shift and coordinates reach the handler unchanged; nothing here converts units or codes.
/// </summary>
public 
    void MouseUp(short button, short shift, int x, int y)
    {
        if(m_MouseUpDelegate != null)
            m_MouseUpDelegate(button, shift, x, y);
    }

    /// <summary>
    /// No arguments; the handler must query the bar itself for the new highlighted state.
    /// </summary>
    public 
        void HighlightedChanged()
    {
        if(m_HighlightedChangedDelegate != null)
            m_HighlightedChangedDelegate();
    }

public 
    void ClientSizeChanged()
    {
        if(m_ClientSizeChangedDelegate != null)
            m_ClientSizeChangedDelegate();
    }

    /// <summary>
    /// Internal, so only code in this assembly, such as the providers, creates sinks. The explicit
    /// resets match the field defaults.
    /// </summary>
    internal _DShortcutBarEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_SelectedChangedDelegate = null;
        m_ExpandButtonDownDelegate = null;
        m_SelectedChangingDelegate = null;
        m_MouseUpDelegate = null;
        m_HighlightedChangedDelegate = null;
        m_ClientSizeChangedDelegate = null;
    }
};

// Event Provider class for Interface XtremeShortcutBar._DShortcutBarEvents
internal sealed partial class  _DShortcutBarEvents_EventProvider : _DShortcutBarEvents_Event, IDisposable
{
/// <summary>
/// Set once by the constructor and kept for the provider's lifetime, so Init can find the
/// connection point again after it has been released.
/// </summary>
private IConnectionPointContainer m_ConnectionPointContainer;
/// <summary>
/// Holds every advised sink in add order. It is null before the first add and again after the last
/// matching removal.
/// </summary>
private ArrayList m_aEventSinkHelpers;
/// <summary>
/// Null means "not initialised": each add method tests it to decide whether to call Init first.
/// </summary>
private IConnectionPoint m_ConnectionPoint;
/// <summary>
/// Must run before any Advise. It finds the connection point for the event interface with the fixed
/// id below and starts an empty sink list.
/// </summary>
private void Init()
{
        IConnectionPoint tmp;
        Guid g = new Guid("{A9AB8C91-C48C-4F2D-9556-81968DE6CB8F}");
        m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
        m_ConnectionPoint = (IConnectionPoint)tmp;
        m_aEventSinkHelpers = new ArrayList();
}

/// <summary>
/// Each call advises a fresh sink, even for a handler that was already added. For example, adding
/// h1 twice gives the list [s1, s2] with two cookies, and h1 runs twice per event.
/// </summary>
public void add_SelectedChanged(_DShortcutBarEvents_SelectedChangedEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutBarEvents_SinkHelper helper = new _DShortcutBarEvents_SinkHelper();
            int cookie = 0;
            // The cookie from Advise is stored on the sink so that removal can unadvise exactly
            // this sink and no other.
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_SelectedChangedDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Finds the first sink whose delegate Equals the handler and removes only that one, so a handler
/// added twice needs two removes. An unknown handler, or a call before any add (list null), does
/// nothing.
/// </summary>
public void remove_SelectedChanged(_DShortcutBarEvents_SelectedChangedEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            // The count is read once before the loop. This works because the loop exits right
            // after its single RemoveAt.
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutBarEvents_SinkHelper helper = (_DShortcutBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_SelectedChangedDelegate != null && helper.m_SelectedChangedDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    // cnt is the size before removal, so cnt <= 1 means the list is now empty.
                    // With [s1], removing s1 releases the connection point and nulls both fields,
                    // so the next add calls Init. With [s1, s2], cnt is 2 and the connection point
                    // stays.
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

/// <summary>
/// Same pattern as add_SelectedChanged, with the handler stored in the ExpandButtonDown slot.
/// </summary>
public void add_ExpandButtonDown(_DShortcutBarEvents_ExpandButtonDownEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutBarEvents_SinkHelper helper = new _DShortcutBarEvents_SinkHelper();
            int cookie = 0;
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_ExpandButtonDownDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Same search and release rules as remove_SelectedChanged, matching only sinks created by
/// add_ExpandButtonDown.
/// </summary>
public void remove_ExpandButtonDown(_DShortcutBarEvents_ExpandButtonDownEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutBarEvents_SinkHelper helper = (_DShortcutBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_ExpandButtonDownDelegate != null && helper.m_ExpandButtonDownDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

/// <summary>
/// Same pattern as add_SelectedChanged, for the cancellable SelectedChanging event.
/// </summary>
public void add_SelectedChanging(_DShortcutBarEvents_SelectedChangingEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutBarEvents_SinkHelper helper = new _DShortcutBarEvents_SinkHelper();
            int cookie = 0;
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_SelectedChangingDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Matching uses only the SelectedChanging slot, so an equal delegate added under another event is
/// never removed here.
/// </summary>
public void remove_SelectedChanging(_DShortcutBarEvents_SelectedChangingEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutBarEvents_SinkHelper helper = (_DShortcutBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_SelectedChangingDelegate != null && helper.m_SelectedChangingDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

/// <summary>
/// Same advise-per-handler pattern, for bar-level MouseUp. This is a separate connection point from
/// the caption's MouseUp below.
/// </summary>
public void add_MouseUp(_DShortcutBarEvents_MouseUpEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutBarEvents_SinkHelper helper = new _DShortcutBarEvents_SinkHelper();
            int cookie = 0;
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_MouseUpDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Same removal rules, matching on the MouseUp slot.
/// </summary>
public void remove_MouseUp(_DShortcutBarEvents_MouseUpEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutBarEvents_SinkHelper helper = (_DShortcutBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_MouseUpDelegate != null && helper.m_MouseUpDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

/// <summary>
/// Same pattern, for HighlightedChanged.
/// </summary>
public void add_HighlightedChanged(_DShortcutBarEvents_HighlightedChangedEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutBarEvents_SinkHelper helper = new _DShortcutBarEvents_SinkHelper();
            int cookie = 0;
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_HighlightedChangedDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Same removal rules, matching on the HighlightedChanged slot.
/// </summary>
public void remove_HighlightedChanged(_DShortcutBarEvents_HighlightedChangedEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutBarEvents_SinkHelper helper = (_DShortcutBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_HighlightedChangedDelegate != null && helper.m_HighlightedChangedDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

/// <summary>
/// Same pattern, for ClientSizeChanged.
/// </summary>
public void add_ClientSizeChanged(_DShortcutBarEvents_ClientSizeChangedEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutBarEvents_SinkHelper helper = new _DShortcutBarEvents_SinkHelper();
            int cookie = 0;
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_ClientSizeChangedDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Same removal rules. Releasing the connection point depends on the total sink count across all
/// six events, not just this one.
/// </summary>
public void remove_ClientSizeChanged(_DShortcutBarEvents_ClientSizeChangedEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutBarEvents_SinkHelper helper = (_DShortcutBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_ClientSizeChangedDelegate != null && helper.m_ClientSizeChangedDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

    /// <summary>
    /// Only casts the container, which throws InvalidCastException if the object does not implement
    /// IConnectionPointContainer. No connection point is looked up until the first add.
    /// </summary>
    public _DShortcutBarEvents_EventProvider(Object container)
    {
        m_ConnectionPointContainer = (IConnectionPointContainer)container;
    }

    /// <summary>
    /// Calls the provider's Finalize, then tells the runtime not to finalize this object again.
    /// </summary>
    public void Dispose()
    {
        Finalize();
        GC.SuppressFinalize(this);
    }
}

// Helper for Events from Interface XtremeShortcutBar._DShortcutCaptionEvents
[TypeLibType(TypeLibTypeFlags.FHidden)]
[ClassInterface(ClassInterfaceType.None)]
public sealed class _DShortcutCaptionEvents_SinkHelper: XtremeShortcutBar._DShortcutCaptionEvents
{
        /// <summary>
        /// Cookie from Advise on the caption connection point, read back by remove_MouseUp or
        /// remove_MouseDown.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// As with the bar sink, each helper carries only one of these two delegates.
        /// </summary>
        public _DShortcutCaptionEvents_MouseUpEventHandler m_MouseUpDelegate;
        public _DShortcutCaptionEvents_MouseDownEventHandler m_MouseDownDelegate;

public 
    void MouseUp(short button, short shift, int x, int y)
    {
        if(m_MouseUpDelegate != null)
            m_MouseUpDelegate(button, shift, x, y);
    }

public 
    void MouseDown(short button, short shift, int x, int y)
    {
        if(m_MouseDownDelegate != null)
            m_MouseDownDelegate(button, shift, x, y);
    }

    internal _DShortcutCaptionEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_MouseUpDelegate = null;
        m_MouseDownDelegate = null;
    }
};

// Event Provider class for Interface XtremeShortcutBar._DShortcutCaptionEvents
internal sealed partial class  _DShortcutCaptionEvents_EventProvider : XtremeShortcutBar._DShortcutCaptionEvents_Event, System.IDisposable
{
/// <summary>
/// Kept so the caption connection point can be looked up again after the last handler is removed.
/// </summary>
private IConnectionPointContainer m_ConnectionPointContainer;
private ArrayList m_aEventSinkHelpers;
private IConnectionPoint m_ConnectionPoint;
private void Init()
{
        IConnectionPoint tmp;
        // Interface id of the caption event interface. It must match what the source exposes for
        // FindConnectionPoint to succeed.
        Guid g = new Guid("{A093652A-CFAE-4354-8551-B8DC4938E543}");
        m_ConnectionPointContainer.FindConnectionPoint(ref g, out tmp);
        m_ConnectionPoint = (IConnectionPoint)tmp;
        m_aEventSinkHelpers = new ArrayList();
}

/// <summary>
/// One new sink and cookie per call, under the same lock as every other add and remove on this
/// provider.
/// </summary>
public void add_MouseUp(_DShortcutCaptionEvents_MouseUpEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutCaptionEvents_SinkHelper helper = new _DShortcutCaptionEvents_SinkHelper();
            int cookie = 0;
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_MouseUpDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Removes the first sink with an equal MouseUp delegate. The connection point is released only
/// when that sink was the last of either caption event.
/// </summary>
public void remove_MouseUp(_DShortcutCaptionEvents_MouseUpEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutCaptionEvents_SinkHelper helper = (_DShortcutCaptionEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_MouseUpDelegate != null && helper.m_MouseUpDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

/// <summary>
/// Same pattern, storing the handler in the MouseDown slot.
/// </summary>
public void add_MouseDown(_DShortcutCaptionEvents_MouseDownEventHandler handler)
{
        lock(this)
        {
            if(m_ConnectionPoint == null)
            {
                Init();
            }
            _DShortcutCaptionEvents_SinkHelper helper = new _DShortcutCaptionEvents_SinkHelper();
            int cookie = 0;
            m_ConnectionPoint.Advise(helper, out cookie);
            helper.m_dwCookie = cookie;
            helper.m_MouseDownDelegate = handler;
            m_aEventSinkHelpers.Add(helper);
        }
}

/// <summary>
/// Same removal rules, matching on the MouseDown slot.
/// </summary>
public void remove_MouseDown(_DShortcutCaptionEvents_MouseDownEventHandler handler)
{
        lock(this)
        {
        if (m_aEventSinkHelpers != null)
        {
            int cnt = m_aEventSinkHelpers.Count;
            for (int i = 0; i != cnt; i++)
            { 
                _DShortcutCaptionEvents_SinkHelper helper = (_DShortcutCaptionEvents_SinkHelper)m_aEventSinkHelpers[i];
                if(helper.m_MouseDownDelegate != null && helper.m_MouseDownDelegate.Equals(handler))
                {
                    m_aEventSinkHelpers.RemoveAt(i);
                    m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    if(cnt <= 1)
                    {
                        Marshal.ReleaseComObject(m_ConnectionPoint);
                        m_ConnectionPoint = null;
                        m_aEventSinkHelpers = null;
                    }
                    break;
                }
            }
        }
        }
}

    /// <summary>
    /// Casts only; lookup happens lazily in Init.
    /// </summary>
    public _DShortcutCaptionEvents_EventProvider(Object container)
    {
        m_ConnectionPointContainer = (IConnectionPointContainer)container;
    }

    /// <summary>
    /// Same Finalize-then-suppress sequence as the bar event provider.
    /// </summary>
    public void Dispose()
    {
        Finalize();
        GC.SuppressFinalize(this);
    }
}

/// <summary>
/// Dispatch-only interface: calls go through IDispatch by DispId, so these numbers, not the order
/// of the methods, must match the COM object.
/// </summary>
[ComImport, Guid("63C40CBE-DE43-4B56-BCEB-E14B825CF245"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
public interface IColorManager
{
    /// <summary>
    /// Color is an OLE_COLOR passed as an unsigned 32-bit value, and Index selects which entry is
    /// set.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
    void SetColor(XTPColorManagerColor Index, [ComAliasName("stdole.OLE_COLOR")] uint Color);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
    XTPCurrentSystemTheme GetCurrentSystemTheme();
}

/// <summary>
/// ComImport class: constructing it activates the COM class with this CLSID. Its extern methods
/// have no managed body, and the runtime forwards each call to that COM object.
/// </summary>
[ComImport, ClassInterface(ClassInterfaceType.None), Guid("E232C4DB-8C00-4F05-AF87-9F05BCB55475")]
public class ColorManagerClass : IColorManager, ColorManager
{
    // Methods
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
    public virtual extern void SetColor(XTPColorManagerColor Index, [ComAliasName("stdole.OLE_COLOR")] uint Color);
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
    public virtual extern XTPCurrentSystemTheme GetCurrentSystemTheme();
}

/// <summary>
/// Also dispatch-only. The DispIds are 2, 6, 7 and 8 as the object defines them, so gaps are
/// expected and must not be renumbered.
/// </summary>
[ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("ABBB9842-AE6D-46A8-BC77-CEE7D5CE9ED7")]
public interface IToolTipContext
{
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
    void ShowTitleAndDescription(bool ShowTitleAndDescription, XTPToolTipIcon IconTitle);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
    bool IsBalloonStyleSupported();

    /// <summary>
    /// Four margins in left, top, right, bottom order, passed as plain ints.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
    void SetMargin(int left, int top, int right, int bottom);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
    void ShowImage(bool ShowImage, int ImageBase);
}

/// <summary>
/// Dispatch interface for an icon store. The Commands arguments are marshalled as VARIANTs
/// (UnmanagedType.Struct), so a single id or a collection of ids is passed as object.
/// </summary>
[Guid("DCDB9842-AE6D-46A8-BC77-CEE7D5CE9ED7"), ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
public interface IImageManagerIcons
{
    /// <summary>
    /// Handle and Command go across as 32-bit ints; imageState chooses which state image the icon
    /// is stored under.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
    void AddIcon(int Handle, int Command, XTPImageState imageState);

    /// <summary>
    /// Path is marshalled as a BSTR, and the COM object loads the file itself.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
    void LoadIcon([MarshalAs(UnmanagedType.BStr)] string Path, int Command, XTPImageState imageState);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
    void AddBitmap(int Handle, [In, MarshalAs(UnmanagedType.Struct)] object Commands, XTPImageState imageState, bool Alpha);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
    void LoadBitmap([MarshalAs(UnmanagedType.BStr)] string Path, [In, MarshalAs(UnmanagedType.Struct)] object Commands, XTPImageState imageState);

    /// <summary>
    /// Module and Resource are passed as ints and interpreted only by the COM side.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
    void LoadBitmapFromResource(int Module, int Resource, [In, MarshalAs(UnmanagedType.Struct)] object Commands, XTPImageState imageState);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(16)]
    void LoadIconFromResource(int Module, int Resource, int Command, XTPImageState imageState);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
    void RemoveAll();

    /// <summary>
    /// Takes another icon store as an interface pointer; its icons are added into this one.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
    void AddIcons([MarshalAs(UnmanagedType.Interface)] ImageManagerIcons Icons);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
    void RemoveIcon(int Command);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
    void RefreshAll();

    /// <summary>
    /// Looks up an image by command id and width, returned as a wrapped ImageManagerIcon interface.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
    [return: MarshalAs(UnmanagedType.Interface)]
    ImageManagerIcon GetImage(int Command, int Width);
}
}
