/*
 * Bridges COM connection-point events from a calendar caption bar and a date picker into .NET
 * delegates, and declares two theme-object enums and the caption bar COM class. For each event, a
 * provider's add accessor finds the connection point on the wrapped container when none is held,
 * creates a fresh sink, advises it, and stores the returned cookie and the handler in that sink,
 * which it keeps in a list. When the COM object raises an event it calls the sink's matching
 * method, which forwards the arguments to the stored delegate. The remove accessor unadvises the
 * first sink holding an equal delegate and, when that empties the list, releases the connection
 * point so the next add starts over.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// Receives caption bar events from the COM source and hands each one to a delegate. A provider
    /// gives every sink exactly one non-null delegate, so the COM side may call any of the three
    /// methods on any advised sink, and only the matching one forwards anything; the others return
    /// without effect.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DCalendarCaptionBarEvents_SinkHelper : _DCalendarCaptionBarEvents
    {
        /// <summary>
        /// Set by the provider after Advise. Exactly one of these three fields is non-null in a
        /// sink built by the provider.
        /// </summary>
        public _DCalendarCaptionBarEvents_ExpandButtonClickEventHandler m_ExpandButtonClickDelegate;
        public _DCalendarCaptionBarEvents_BeforeItemClickEventHandler m_BeforeItemClickDelegate;
        public _DCalendarCaptionBarEvents_BeforeItemClickVEventHandler m_BeforeItemClickVDelegate;
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this sink; the provider passes it back to
        /// Unadvise, so it must stay unchanged while the sink is advised.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal, so sinks are only created inside this assembly. The zero cookie and null
        /// delegates mark a sink that has not yet been advised.
        /// </summary>
        internal _DCalendarCaptionBarEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ExpandButtonClickDelegate = null;
            m_BeforeItemClickDelegate = null;
            m_BeforeItemClickVDelegate = null;
        }

        /// <summary>
        /// A null check comes first because the sink is advised before the provider assigns its
        /// delegate, and because sinks for other events share this interface; a call arriving in
        /// either case is dropped.
        /// </summary>
        public void ExpandButtonClick()
        {
            if (m_ExpandButtonClickDelegate != null)
                m_ExpandButtonClickDelegate();
        }

        /// <summary>
        /// The handled flag is passed by reference, so a handler that sets it writes the new value
        /// back through the COM call to the caller.
        /// </summary>
        public void BeforeItemClick(CalendarCaptionBarThemeObject item, ref bool handled)
        {
            if (m_BeforeItemClickDelegate != null)
                m_BeforeItemClickDelegate(item, ref handled);
        }

        /// <summary>
        /// Same as BeforeItemClick, but the flag travels as an object (a COM variant), and any
        /// value the handler stores in it is returned to the caller.
        /// </summary>
        public void BeforeItemClickV(CalendarCaptionBarThemeObject item, ref object handled)
        {
            if (m_BeforeItemClickVDelegate != null)
                m_BeforeItemClickVDelegate(item, ref handled);
        }
    }

    internal sealed partial class _DCalendarCaptionBarEvents_EventProvider : _DCalendarCaptionBarEvents_Event, IDisposable
    {
        /// <summary>
        /// The COM object given to the constructor; only used by Init to look up the caption bar
        /// event connection point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink per add call, in the order they were added. Null before the first add and again
        /// after the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means no connection is held; each add tests this to decide whether Init must run
        /// first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// The explicit cast throws InvalidCastException at construction time if the object does
        /// not expose IConnectionPointContainer. No connection point is looked up here; that waits
        /// until a handler is first added.
        /// </summary>
        public _DCalendarCaptionBarEvents_EventProvider(object connectionPointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)connectionPointContainer;
        }

        /// <summary>
        /// Called under the lock from an add accessor whenever no connection point is held, and it
        /// always allocates a fresh, empty sink list, so it must only run when the list is null or
        /// about to be replaced.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid eventsGuid = new Guid(new byte[] { 31, 7, 216, 73, 23, 22, 219, 65, 191, 255, 47, 132, 42, 175, 2, 218 });
            // Asks the container for the connection point of the interface whose identifier is
            // built above.
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each add advises a separate sink, so adding the same handler twice gives two COM
        /// subscriptions, two list entries and two calls per event; each remove undoes only one of
        /// them.
        /// </summary>
        public event _DCalendarCaptionBarEvents_ExpandButtonClickEventHandler ExpandButtonClick
        {
            add
            {
                // The lock serializes adds and removes across all events of this provider, since
                // they share the list and the connection point.
                lock (this)
                {
                    // A null connection point means either that nothing has been added yet or that
                    // the last handler was removed, and both cases need a new lookup.
                    if (m_ConnectionPoint == null)
                        Init();
                    _DCalendarCaptionBarEvents_SinkHelper sink = new _DCalendarCaptionBarEvents_SinkHelper();
                    int cookie = 0;
                    // Advise registers the sink with the COM source and yields the cookie that
                    // identifies this subscription.
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    // Only this event's delegate is set on the new sink, which keeps the
                    // one-handler-per-sink rule that remove relies on.
                    sink.m_ExpandButtonClickDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            // Removing a handler that was never added walks the whole list, finds nothing, and
            // changes nothing.
            remove
            {
                lock (this)
                {
                    // Null list: no handler has been added since construction or since the last
                    // full release, so there is nothing to unadvise.
                    if (m_aEventSinkHelpers == null)
                        return;
                    // The count is taken before RemoveAt, so it still includes the sink being
                    // removed. With two sinks, count is 2 and the connection stays open; removing
                    // the last one sees count 1 and releases it.
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DCalendarCaptionBarEvents_SinkHelper sink = (_DCalendarCaptionBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                        // Delegate equality matches on target and method, so a fresh delegate
                        // built over the same method and object finds the sink. Sinks for other
                        // events have this field null and are skipped.
                        if (sink.m_ExpandButtonClickDelegate != null && sink.m_ExpandButtonClickDelegate.Equals(value))
                        {
                            // The sink leaves the list before Unadvise; if Unadvise throws, the
                            // entry is already gone.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            // Release happens only when this remove empties the list. Nulling both
                            // fields returns the provider to its start state, so the next add
                            // calls Init again.
                            if (count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Stops after the first match, so only one subscription is removed per
                            // call even when the same handler was added several times.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Follows the same add and remove pattern as ExpandButtonClick, storing the handler in the
        /// sink's BeforeItemClick field.
        /// </summary>
        public event _DCalendarCaptionBarEvents_BeforeItemClickEventHandler BeforeItemClick
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                        Init();
                    _DCalendarCaptionBarEvents_SinkHelper sink = new _DCalendarCaptionBarEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    sink.m_BeforeItemClickDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    if (m_aEventSinkHelpers == null)
                        return;
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DCalendarCaptionBarEvents_SinkHelper sink = (_DCalendarCaptionBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (sink.m_BeforeItemClickDelegate != null && sink.m_BeforeItemClickDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            if (count <= 1)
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
        /// Follows the same add and remove pattern as ExpandButtonClick, storing the handler in the
        /// sink's BeforeItemClickV field.
        /// </summary>
        public event _DCalendarCaptionBarEvents_BeforeItemClickVEventHandler BeforeItemClickV
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                        Init();
                    _DCalendarCaptionBarEvents_SinkHelper sink = new _DCalendarCaptionBarEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    sink.m_BeforeItemClickVDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    if (m_aEventSinkHelpers == null)
                        return;
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DCalendarCaptionBarEvents_SinkHelper sink = (_DCalendarCaptionBarEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (sink.m_BeforeItemClickVDelegate != null && sink.m_BeforeItemClickVDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            if (count <= 1)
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
        /// Runs the finalizer found by reflection on demand, then suppresses finalization, so the
        /// garbage collector does not run the same cleanup a second time.
        /// </summary>
        public void Dispose()
        {
            // GetMethod looks up a non-public instance method named Finalize on this type; Invoke
            // runs it on this instance with no arguments.
            typeof(_DCalendarCaptionBarEvents_EventProvider)
                .GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// The date picker counterpart of the caption bar sink: one sink per subscription, five
    /// delegate slots, and only the slot the provider fills forwards calls.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DDatePickerEvents_SinkHelper : _DDatePickerEvents
    {
        public _DDatePickerEvents_SelectionChangedEventHandler m_SelectionChangedDelegate;
        public _DDatePickerEvents_DayMetricsEventHandler m_DayMetricsDelegate;
        public _DDatePickerEvents_MonthChangedEventHandler m_MonthChangedDelegate;
        public _DDatePickerEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _DDatePickerEvents_KeyDownEventHandler m_KeyDownDelegate;
        /// <summary>
        /// Cookie from Advise; the date picker provider hands it to Unadvise on removal.
        /// </summary>
        public int m_dwCookie;

        internal _DDatePickerEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_SelectionChangedDelegate = null;
            m_DayMetricsDelegate = null;
            m_MonthChangedDelegate = null;
            m_MouseMoveDelegate = null;
            m_KeyDownDelegate = null;
        }

        public void SelectionChanged()
        {
            if (m_SelectionChangedDelegate != null)
                m_SelectionChangedDelegate();
        }

        /// <summary>
        /// Passes the day and its metrics object straight through; whatever the handler does with
        /// the metrics object is not copied back by this method.
        /// </summary>
        public void DayMetrics(DateTime day, DatePickerDayMetrics metrics)
        {
            if (m_DayMetricsDelegate != null)
                m_DayMetricsDelegate(day, metrics);
        }

        public void MonthChanged()
        {
            if (m_MonthChangedDelegate != null)
                m_MonthChangedDelegate();
        }

        /// <summary>
        /// Forwards button, shift state and the x and y coordinates unchanged.
        /// </summary>
        public void MouseMove(short button, short shift, int x, int y)
        {
            if (m_MouseMoveDelegate != null)
                m_MouseMoveDelegate(button, shift, x, y);
        }

        /// <summary>
        /// The key code is passed by reference, so a handler that changes it sends the new code
        /// back to the COM caller.
        /// </summary>
        public void KeyDown(ref short keyCode, short shift)
        {
            if (m_KeyDownDelegate != null)
                m_KeyDownDelegate(ref keyCode, shift);
        }
    }

    internal sealed partial class _DDatePickerEvents_EventProvider : _DDatePickerEvents_Event, IDisposable
    {
        /// <summary>
        /// Holds the same three pieces of shared state as the caption bar provider, with the same
        /// null meanings, guarded by a lock on this instance.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// As with the caption bar provider, the cast fails at once for an object without
        /// IConnectionPointContainer, and lookup waits until the first add.
        /// </summary>
        public _DDatePickerEvents_EventProvider(object connectionPointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)connectionPointContainer;
        }

        /// <summary>
        /// Same lazy setup as the caption bar provider, but it asks for the date picker event
        /// interface and resets the sink list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint connectionPoint = null;
            Guid eventsGuid = new Guid(new byte[] { 2, 165, 11, 204, 109, 137, 72, 75, 171, 51, 13, 222, 65, 129, 90, 27 });
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
            m_ConnectionPoint = connectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each of the five events here uses the same pattern: the add accessor advises a new sink
        /// holding just this handler; the remove accessor unadvises the first equal one and
        /// releases the connection when the list becomes empty.
        /// </summary>
        public event _DDatePickerEvents_SelectionChangedEventHandler SelectionChanged
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                        Init();
                    _DDatePickerEvents_SinkHelper sink = new _DDatePickerEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    sink.m_SelectionChangedDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    if (m_aEventSinkHelpers == null)
                        return;
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DDatePickerEvents_SinkHelper sink = (_DDatePickerEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (sink.m_SelectionChangedDelegate != null && sink.m_SelectionChangedDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            // Count was read before RemoveAt, so a value of one here means the
                            // list is now empty and the connection point can be let go.
                            if (count <= 1)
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
        /// Same pattern as SelectionChanged, storing the handler in the sink's DayMetrics field.
        /// </summary>
        public event _DDatePickerEvents_DayMetricsEventHandler DayMetrics
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                        Init();
                    _DDatePickerEvents_SinkHelper sink = new _DDatePickerEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    sink.m_DayMetricsDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    if (m_aEventSinkHelpers == null)
                        return;
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DDatePickerEvents_SinkHelper sink = (_DDatePickerEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (sink.m_DayMetricsDelegate != null && sink.m_DayMetricsDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            if (count <= 1)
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
        /// Same pattern as SelectionChanged, storing the handler in the sink's MonthChanged field.
        /// </summary>
        public event _DDatePickerEvents_MonthChangedEventHandler MonthChanged
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                        Init();
                    _DDatePickerEvents_SinkHelper sink = new _DDatePickerEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    sink.m_MonthChangedDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    if (m_aEventSinkHelpers == null)
                        return;
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DDatePickerEvents_SinkHelper sink = (_DDatePickerEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (sink.m_MonthChangedDelegate != null && sink.m_MonthChangedDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            if (count <= 1)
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
        /// Same pattern as SelectionChanged; since each add makes its own COM subscription, every
        /// registered mouse-move handler receives its own call for every movement.
        /// </summary>
        public event _DDatePickerEvents_MouseMoveEventHandler MouseMove
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                        Init();
                    _DDatePickerEvents_SinkHelper sink = new _DDatePickerEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    sink.m_MouseMoveDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    if (m_aEventSinkHelpers == null)
                        return;
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DDatePickerEvents_SinkHelper sink = (_DDatePickerEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (sink.m_MouseMoveDelegate != null && sink.m_MouseMoveDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            if (count <= 1)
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
        /// Same pattern as SelectionChanged. Each KeyDown handler sits in its own sink, so when
        /// several are registered, each is called separately, and whether one sees another's change
        /// to the key code depends on how the COM caller passes the value between sinks.
        /// </summary>
        public event _DDatePickerEvents_KeyDownEventHandler KeyDown
        {
            add
            {
                lock (this)
                {
                    if (m_ConnectionPoint == null)
                        Init();
                    _DDatePickerEvents_SinkHelper sink = new _DDatePickerEvents_SinkHelper();
                    int cookie = 0;
                    m_ConnectionPoint.Advise(sink, out cookie);
                    sink.m_dwCookie = cookie;
                    sink.m_KeyDownDelegate = value;
                    m_aEventSinkHelpers.Add(sink);
                }
            }
            remove
            {
                lock (this)
                {
                    if (m_aEventSinkHelpers == null)
                        return;
                    int count = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < count; i++)
                    {
                        _DDatePickerEvents_SinkHelper sink = (_DDatePickerEvents_SinkHelper)m_aEventSinkHelpers[i];
                        if (sink.m_KeyDownDelegate != null && sink.m_KeyDownDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                            if (count <= 1)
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
        /// Same reflective finalize-then-suppress sequence as the caption bar provider.
        /// </summary>
        public void Dispose()
        {
            typeof(_DDatePickerEvents_EventProvider)
                .GetMethod("Finalize", BindingFlags.Instance | BindingFlags.NonPublic)
                .Invoke(this, null);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Names the clickable parts of the caption bar that BeforeItemClick reports. Apart from
    /// Unknown at zero, each member is a single distinct bit: view buttons in the lowest bits, week
    /// options from 0x10, and navigation and label parts from 0x100.
    /// </summary>
    [Guid("08C65FE2-0202-4D4B-B1A7-2A6C154DADD6")]
    public enum CalendarCaptionBarThemeObject
    {
        xtpCalendarCaptionBar_Unknown = 0,
        xtpCalendarCaptionBar_ButtonViewDay = 1,
        xtpCalendarCaptionBar_ButtonViewWeek = 2,
        xtpCalendarCaptionBar_ButtonViewMonth = 4,
        xtpCalendarCaptionBar_ShowWorkWeek = 0x10,
        xtpCalendarCaptionBar_ShowFullWeek = 0x20,
        xtpCalendarCaptionBar_ShowTimeline = 0x40,
        xtpCalendarCaptionBar_ScrollPrevDate = 0x100,
        xtpCalendarCaptionBar_ScrollNextDate = 0x200,
        xtpCalendarCaptionBar_DateLabel = 0x400,
        xtpCalendarCaptionBar_ButtonExpand = 0x800
    }

    /// <summary>
    /// Names the parts of the calendar that can be drawn. Each member is a distinct single bit,
    /// grouped by view: day view parts below 0x100, month view parts from 0x1000, week view parts
    /// from 0x100000.
    /// </summary>
    [Guid("ECEC1B12-DD2C-47AB-8F12-9A813A074FAA")]
    public enum CalendarBeforeDrawThemeObject
    {
        xtpCalendarBeforeDraw_DayViewTimeScale = 1,
        xtpCalendarBeforeDraw_DayViewTimeScaleCaption = 2,
        xtpCalendarBeforeDraw_DayViewTimeScaleCell = 4,
        xtpCalendarBeforeDraw_DayViewDay = 0x10,
        xtpCalendarBeforeDraw_DayViewDayGroup = 0x20,
        xtpCalendarBeforeDraw_DayViewCell = 0x40,
        xtpCalendarBeforeDraw_DayViewEvent = 0x80,
        xtpCalendarBeforeDraw_MonthViewDay = 0x1000,
        xtpCalendarBeforeDraw_MonthViewEvent = 0x2000,
        xtpCalendarBeforeDraw_MonthViewWeekDayHeader = 0x4000,
        xtpCalendarBeforeDraw_MonthViewWeekHeader = 0x8000,
        xtpCalendarBeforeDraw_WeekViewDay = 0x100000,
        xtpCalendarBeforeDraw_WeekViewEvent = 0x200000
    }

    /// <summary>
    /// COM-imported class for the caption bar control; ComSourceInterfaces names the caption bar
    /// event interface, which is what the sink helper above implements.
    /// </summary>
    [ComImport, ComSourceInterfaces("XtremeCalendarControl._DCalendarCaptionBarEvents\0\0"), Guid("E1911E0C-F857-4C42-AE4A-DBCBEEDB3283"), TypeLibType(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl), ClassInterface(ClassInterfaceType.None)]
    public class CalendarCaptionBarClass : _DCalendarCaptionBar, CalendarCaptionBar, _DCalendarCaptionBarEvents_Event
    {
        /// <summary>
        /// Extern members with InternalCall are not implemented in .NET; calls are dispatched to
        /// the COM object through the given DispId.
        /// </summary>
        [DispId(50), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AttachToCalendar([MarshalAs(UnmanagedType.Interface)] CalendarControl Calendar);
        /// <summary>
        /// -552 is the standard OLE dispatch id for showing a control's about box.
        /// </summary>
        [DispId(-552), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void AboutBox();
        /// <summary>
        /// Takes no arguments, unlike AttachToCalendar, which needs the calendar control to bind
        /// to.
        /// </summary>
        [DispId(51), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        public virtual extern void DetachFromCalendar();
    }
}
