/*
 * Connects .NET-style event subscription to a COM connection point for a calendar control. Each
 * add_ method makes sure there is a connection point, looking it up on the wrapped container the
 * first time. It then advises a new sink helper that carries the given handler in that event's
 * slot and records the helper in a list. Each remove_ method finds the first helper whose slot for
 * its event equals the handler, unadvises it by its cookie, and, if it was the last helper of any
 * event, releases the connection point. m_ConnectionPoint and m_aEventSinkHelpers are set together
 * by Init and cleared together by that last removal, so the next add starts over. Every add and
 * remove locks the instance, so they run one at a time per provider.
 */
namespace XtremeCalendarControl {
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    internal sealed partial class _DCalendarControlEvents_EventProvider : 
            XtremeCalendarControl._DCalendarControlEvents_Event, 
            System.IDisposable {
        
        /// <summary>
        /// The object passed to the constructor, seen as a connection point container. It is kept
        /// for the provider's whole life, so Init can look up the connection point again after the
        /// last removal has released it and cleared the other two fields.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Every live subscription, one sink helper per successful add call across all events, in
        /// the order they were added. It is null before the first add and again after the last
        /// helper is removed, and it changes between null and non-null only together with
        /// m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// The single connection point on which every helper in m_aEventSinkHelpers is advised. The
        /// add methods test it for null to decide whether Init must run before they can advise.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Looks up the connection point for the fixed interface id in g, stores it, and starts a
        /// fresh, empty helper list. Only the add methods call it, and only while m_ConnectionPoint
        /// is null, so it never discards a list that still holds advised helpers.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The id is fixed in this byte table and is the only key used for the lookup. Every
            // helper this class creates is advised on whatever connection point this id selects.
            System.Guid g = new System.Guid(new byte[] {
                    75,
                    24,
                    216,
                    212,
                    195,
                    193,
                    69,
                    70,
                    182,
                    64,
                    101,
                    18,
                    28,
                    217,
                    218,
                    76});
            // If this call throws, neither field has changed yet. m_ConnectionPoint stays null and
            // the next add call tries the lookup again.
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            // The connection point is stored before the list is created. A null m_ConnectionPoint
            // is the uninitialized state that every add method checks for.
            m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(pCP));
            // A new list replaces the field. The last removal has already set the old list to
            // null, so no advised helper is dropped here.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Subscribes handler to GetItemText by giving it its own sink helper and its own advise on
        /// the shared connection point. Each call adds one helper, so adding the same handler twice
        /// yields two helpers, two cookies and two registrations with the control, and two removes
        /// are needed to undo it.
        /// </summary>
        public void add_GetItemText(_DCalendarControlEvents_GetItemTextEventHandler handler) {
            // Locking on the instance orders this call against every other add and remove on the
            // same provider. The null check, Init and the list update therefore cannot interleave
            // with a last removal that sets both fields to null.
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    // Runs on the first subscription, or on the first one after the last helper
                    // was removed. It finds the connection point and creates the empty list that
                    // the Add below appends to.
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // Advise registers the helper with the control and returns a cookie that names
                // this one registration. It comes before the list insert, so if Advise throws, the
                // list never holds a helper that was not registered.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // Unadvise accepts only the cookie, so each helper keeps its own.
                // remove_GetItemText passes this value back when it drops the helper.
                helper.m_dwCookie = cookie;
                // Only the GetItemText slot is assigned here. Each remove method searches by its
                // own event's slot, so this helper can be found only by remove_GetItemText.
                helper.m_GetItemTextDelegate = handler;
                // The list grows by one per successful add across all events. The remove methods
                // use its Count to tell whether the helper they drop was the last subscription of
                // any kind.
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes the first helper, in add order, whose GetItemText delegate equals handler,
        /// and unadvises it by its cookie. A handler that was never added matches nothing, and the
        /// call returns with no change. Delegate.Equals compares target and method, so a new
        /// delegate built from the same method and object still matches. A null argument never
        /// matches, because Equals(null) is false.
        /// </summary>
        public void remove_GetItemText(_DCalendarControlEvents_GetItemTextEventHandler handler) {
            lock (this) {
                // A null list means no add has run since construction or since the last release,
                // so there is nothing to unadvise.
                if ((m_aEventSinkHelpers != null)) {
                    // count is read before any removal. The loop breaks right after the only
                    // RemoveAt, so the old size is never used to index past the shrunk list.
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    // The list can be non-null yet empty when Init ran but the following Advise
                    // threw. This test keeps the do-while from reading index 0 of an empty list.
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A helper whose GetItemText slot is null is passed over before Equals
                            // is called on it.
                            if (((helper.m_GetItemTextDelegate != null) 
                                        && helper.m_GetItemTextDelegate.Equals(handler))) {
                                // Example: with list [A: GetItemText h1, B: MouseDown h2, C:
                                // GetItemText h1], remove_GetItemText(h1) sees count 3 and matches
                                // at index 0. A is removed and its cookie unadvised, and since 3 >
                                // 1 the loop stops. The list is left as [B, C], with C still
                                // registered for h1.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count > 1 means at least one other helper, for this or any
                                // event, is still advised on the connection point, so the point
                                // must stay alive. Only removing the sole remaining helper falls
                                // through to the release.
                                if ((count > 1)) {
                                    break;
                                }
                                // The list is now empty, so the runtime wrapper for the connection
                                // point is released and the provider holds no reference to it
                                // while nothing is subscribed.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Both fields return to null together, which puts the provider
                                // back in its state after construction. The next add sees the null
                                // connection point and runs Init again through
                                // m_ConnectionPointContainer.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            // Reached only on a mismatch. When index reaches count, every helper
                            // has been checked and the method returns without changing anything.
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Uses the same subscription scheme as the other add methods, placing the handler in the
        /// PrePopulateDay slot of a fresh helper. The helper's cookie ties it to exactly one advise
        /// on the shared connection point.
        /// </summary>
        public void add_PrePopulateDay(_DCalendarControlEvents_PrePopulateDayEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    // Runs at most once per cycle of subscriptions. Afterwards m_ConnectionPoint
                    // stays non-null until a remove empties the list.
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // A PrePopulateDay helper shares the list and the connection point with helpers
                // for any other event. Which event it belongs to is known only from which slot is
                // filled.
                helper.m_PrePopulateDayDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one PrePopulateDay subscription. If the same handler was added three times,
        /// three calls are needed, and each takes the earliest remaining match.
        /// </summary>
        public void remove_PrePopulateDay(_DCalendarControlEvents_PrePopulateDayEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_PrePopulateDayDelegate != null) 
                                        && helper.m_PrePopulateDayDelegate.Equals(handler))) {
                                // Example: with list [A: PrePopulateDay h], count is 1. Index 0
                                // matches, so A is removed and unadvised. count > 1 is false, so
                                // the connection point is released and both fields become null.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Registers handler for DoRetrieveDayEvents. The lazy Init, the advise and the list append
        /// happen as one unit under the lock, so no remove on another thread can see the helper
        /// between its advise and its insertion.
        /// </summary>
        public void add_DoRetrieveDayEvents(_DCalendarControlEvents_DoRetrieveDayEventsEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // cookie starts at zero only so that it is definitely assigned. Advise writes the
                // real value through the out parameter.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoRetrieveDayEventsDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unregisters handler from DoRetrieveDayEvents by scanning helpers front to back. The scan
        /// stops at the first match, so later helpers holding the same handler stay advised.
        /// </summary>
        public void remove_DoRetrieveDayEvents(_DCalendarControlEvents_DoRetrieveDayEventsEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            // The cast expects every list entry to be a sink helper. Each add
                            // method in this class inserts exactly one, and nothing else is
                            // inserted here.
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoRetrieveDayEventsDelegate != null) 
                                        && helper.m_DoRetrieveDayEventsDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for DoRemoveAllEvents. A null handler is not rejected: it is advised and
        /// stored like any other, but its helper cannot be matched later, because the remove scan
        /// skips helpers whose slot is null.
        /// </summary>
        public void add_DoRemoveAllEvents(_DCalendarControlEvents_DoRemoveAllEventsEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The control receives the helper object, not the handler, as its sink for this
                // registration. The handler is reachable only through the helper's
                // DoRemoveAllEvents slot.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoRemoveAllEventsDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Drops the earliest DoRemoveAllEvents subscription whose delegate equals handler.
        /// </summary>
        public void remove_DoRemoveAllEvents(_DCalendarControlEvents_DoRemoveAllEventsEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoRemoveAllEventsDelegate != null) 
                                        && helper.m_DoRemoveAllEventsDelegate.Equals(handler))) {
                                // Example: with list [A: DblClick h1, B: DoRemoveAllEvents h2],
                                // remove_DoRemoveAllEvents(h2) does not match A at index 0,
                                // because A was added through add_DblClick. Index 1 matches, so B
                                // is removed and unadvised. With count 2 the loop stops, and A
                                // stays advised.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoReadEvent. The first subscription to any event creates the
        /// connection and the list, and later subscriptions reuse them.
        /// </summary>
        public void add_DoReadEvent(_DCalendarControlEvents_DoReadEventEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                // The cookie and the delegate are stored only after Advise returns. The lock keeps
                // every remove from seeing the helper before both are set.
                helper.m_dwCookie = cookie;
                helper.m_DoReadEventDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes one DoReadEvent handler, identified by delegate equality, and unadvises its
        /// helper.
        /// </summary>
        public void remove_DoReadEvent(_DCalendarControlEvents_DoReadEventEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoReadEventDelegate != null) 
                                        && helper.m_DoReadEventDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // If count was 1 before the removal, the list has just become
                                // empty and execution falls through to the release. Any larger
                                // count leaves the connection point in place.
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                // Both exits from the matching branch break, so at most one helper
                                // is removed per call.
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Places handler in the DoReadEventV slot. That slot is separate from DoReadEvent's, so a
        /// handler added here is found only by remove_DoReadEventV.
        /// </summary>
        public void add_DoReadEventV(_DCalendarControlEvents_DoReadEventVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // Each add costs one advise on the control's side. N subscriptions mean N separate
                // sink registrations, not one shared sink fanning out.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoReadEventVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the first helper whose DoReadEventV delegate equals handler.
        /// </summary>
        public void remove_DoReadEventV(_DCalendarControlEvents_DoReadEventVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoReadEventVDelegate != null) 
                                        && helper.m_DoReadEventVDelegate.Equals(handler))) {
                                // Example: with list [A: DoReadEventV h, B: DoReadEventV h], count
                                // is 2. A matches, is removed and is unadvised, and 2 > 1 breaks
                                // the loop. B still holds h until a second remove.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoReadRPattern through a new helper with its own advise.
        /// </summary>
        public void add_DoReadRPattern(_DCalendarControlEvents_DoReadRPatternEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                // A fresh helper per call gives one cookie per subscription, which lets a remove
                // undo exactly one add.
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoReadRPatternDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Unsubscribes handler from DoReadRPattern. Calls beyond the number of matching adds find
        /// no match and return with nothing changed.
        /// </summary>
        public void remove_DoReadRPattern(_DCalendarControlEvents_DoReadRPatternEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoReadRPatternDelegate != null) 
                                        && helper.m_DoReadRPatternDelegate.Equals(handler))) {
                                // The helper is removed by position, so the index found by the
                                // scan must still be valid. The lock keeps every other add and
                                // remove on this instance from changing the list in between.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Reached only when this DoReadRPattern helper was the last
                                // subscription of all events, not just the last one for this
                                // event.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler to DoReadRPatternV, creating the connection first if no subscription
        /// exists.
        /// </summary>
        public void add_DoReadRPatternV(_DCalendarControlEvents_DoReadRPatternVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // Advise runs on the connection point Init found. If Init threw, execution never
                // reaches this call and the list is unchanged.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoReadRPatternVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoReadRPatternV subscription.
        /// </summary>
        public void remove_DoReadRPatternV(_DCalendarControlEvents_DoReadRPatternVEventHandler handler) {
            lock (this) {
                // After the last removal sets the list to null, remove calls for any event stop at
                // this test until an add rebuilds it.
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Example with no match: with list [A: MouseUp h],
                            // remove_DoReadRPatternV(h) sees count 1. Index 0 fails this test,
                            // index becomes 1, and 1 < 1 ends the loop. Nothing changes and the
                            // connection point stays.
                            if (((helper.m_DoReadRPatternVDelegate != null) 
                                        && helper.m_DoReadRPatternVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoCreateEvent. The whole body runs under the instance lock, Init
        /// included, so two threads making their first add at once cannot both run Init and each
        /// build a separate list.
        /// </summary>
        public void add_DoCreateEvent(_DCalendarControlEvents_DoCreateEventEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // If Advise throws here, the new helper is simply abandoned. No cookie was stored
                // and nothing was appended, so the list still matches the control's registrations.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoCreateEventDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the earliest DoCreateEvent subscription whose delegate equals handler.
        /// </summary>
        public void remove_DoCreateEvent(_DCalendarControlEvents_DoCreateEventEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Matching is by delegate value, not reference. A handler rebuilt from
                            // the same method and target object matches the stored one.
                            if (((helper.m_DoCreateEventDelegate != null) 
                                        && helper.m_DoCreateEventDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Skipped whenever another helper, for this or any other event,
                                // remains in the list.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Registers handler under DoCreateEventV. The V and non-V slots are different fields on
        /// the helper, and each add and remove pair manages only its own.
        /// </summary>
        public void add_DoCreateEventV(_DCalendarControlEvents_DoCreateEventVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The cookie returned here identifies this registration among the connection
                // point's live ones, which is how Unadvise later picks out this helper and no
                // other.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoCreateEventVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Undoes one add_DoCreateEventV made with an equal handler.
        /// </summary>
        public void remove_DoCreateEventV(_DCalendarControlEvents_DoCreateEventVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoCreateEventVDelegate != null) 
                                        && helper.m_DoCreateEventVDelegate.Equals(handler))) {
                                // Example: with list [A: ViewChanged h1, B: DoCreateEventV h2, C:
                                // KeyDown h3], count is 3. Index 0 does not match, index 1
                                // matches, and B is removed and unadvised. Since 3 > 1 the loop
                                // stops, leaving [A, C] and the connection intact.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoUpdateEvent on a new helper. The provider's list keeps the
        /// helper, and so the delegate, reachable while it is subscribed.
        /// </summary>
        public void add_DoUpdateEvent(_DCalendarControlEvents_DoUpdateEventEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The DoUpdateEvent slot is the only field this method assigns on the helper,
                // apart from the cookie.
                helper.m_DoUpdateEventDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoUpdateEvent subscription whose delegate equals handler.
        /// </summary>
        public void remove_DoUpdateEvent(_DCalendarControlEvents_DoUpdateEventEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoUpdateEventDelegate != null) 
                                        && helper.m_DoUpdateEventDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // The count tested is the size before RemoveAt. A count of 2 means
                                // one helper remains, which is enough to keep the connection
                                // point.
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler under DoUpdateEventV. After a full release this starts a new cycle: Init
        /// finds the connection point again, and the cookie comes from a fresh advise.
        /// </summary>
        public void add_DoUpdateEventV(_DCalendarControlEvents_DoUpdateEventVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Storing the handler on the helper is what lets remove_DoUpdateEventV find this
                // subscription again by equality.
                helper.m_DoUpdateEventVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoUpdateEventV subscription.
        /// </summary>
        public void remove_DoUpdateEventV(_DCalendarControlEvents_DoUpdateEventVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoUpdateEventVDelegate != null) 
                                        && helper.m_DoUpdateEventVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                // After this the provider holds no connection point. Only
                                // m_ConnectionPointContainer remains, which is enough to rebuild
                                // everything on the next add.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoDeleteEvent. Every add and remove here locks on this same
        /// instance, so outside code that locks on the provider object also contends with them.
        /// </summary>
        public void add_DoDeleteEvent(_DCalendarControlEvents_DoDeleteEventEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the control as a sink. Until the matching Unadvise,
                // the control keeps this registration under the returned cookie.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoDeleteEventDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the first DoDeleteEvent helper whose delegate equals handler.
        /// </summary>
        public void remove_DoDeleteEvent(_DCalendarControlEvents_DoDeleteEventEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A multicast handler, such as two methods combined with +, matches
                            // only a stored delegate with the same invocation list. Passing just
                            // one of its parts finds nothing here.
                            if (((helper.m_DoDeleteEventDelegate != null) 
                                        && helper.m_DoDeleteEventDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Runs only on the path where the list had exactly one helper
                                // before this removal.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Registers handler for DoDeleteEventV through a dedicated helper and advise.
        /// </summary>
        public void add_DoDeleteEventV(_DCalendarControlEvents_DoDeleteEventVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Filling only the DoDeleteEventV slot keeps this helper out of every other
                // event's remove scan.
                helper.m_DoDeleteEventVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Undoes one add_DoDeleteEventV made with an equal handler.
        /// </summary>
        public void remove_DoDeleteEventV(_DCalendarControlEvents_DoDeleteEventVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            // Each pass reads the list at the current index. Nothing is removed
                            // before a match, so index stays aligned with the add order.
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoDeleteEventVDelegate != null) 
                                        && helper.m_DoDeleteEventVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoCreateRPattern. As with every event here, each call adds one
        /// advise and one list entry.
        /// </summary>
        public void add_DoCreateRPattern(_DCalendarControlEvents_DoCreateRPatternEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The DoCreateRPattern slot receives the handler after the cookie, both while
                // still under the lock.
                helper.m_DoCreateRPatternDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoCreateRPattern subscription.
        /// </summary>
        public void remove_DoCreateRPattern(_DCalendarControlEvents_DoCreateRPatternEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoCreateRPatternDelegate != null) 
                                        && helper.m_DoCreateRPatternDelegate.Equals(handler))) {
                                // Example: with list [A: DoCreateRPattern h1, B: DoCreateRPattern
                                // h2], remove_DoCreateRPattern(h2) fails at index 0 because h1 is
                                // not equal to h2. Index 1 matches and B is removed. Since count 2
                                // > 1 the loop stops, and A is still advised.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler to DoCreateRPatternV.
        /// </summary>
        public void add_DoCreateRPatternV(_DCalendarControlEvents_DoCreateRPatternVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The stored delegate is the exact object passed in, so later removal by an equal
                // delegate finds it.
                helper.m_DoCreateRPatternVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the first DoCreateRPatternV helper equal to handler and unadvises it.
        /// </summary>
        public void remove_DoCreateRPatternV(_DCalendarControlEvents_DoCreateRPatternVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoCreateRPatternVDelegate != null) 
                                        && helper.m_DoCreateRPatternVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                // The cookie passed back is the one Advise returned for this
                                // helper, so the control stops calling exactly this sink.
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoUpdateRPattern. Init runs here only while no connection point is
        /// held.
        /// </summary>
        public void add_DoUpdateRPattern(_DCalendarControlEvents_DoUpdateRPatternEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // This helper belongs to DoUpdateRPattern only because this slot is filled. The
                // list itself does not group helpers by event.
                helper.m_DoUpdateRPatternDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoUpdateRPattern subscription by delegate equality.
        /// </summary>
        public void remove_DoUpdateRPattern(_DCalendarControlEvents_DoUpdateRPatternEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoUpdateRPatternDelegate != null) 
                                        && helper.m_DoUpdateRPatternDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Releasing happens after Unadvise, so the connection point is
                                // still usable for that call.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler to DoUpdateRPatternV with a new helper and a new cookie.
        /// </summary>
        public void add_DoUpdateRPatternV(_DCalendarControlEvents_DoUpdateRPatternVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // Two adds of the same handler to this event produce two cookies, and the control
                // holds two separate registrations.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoUpdateRPatternVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoUpdateRPatternV subscription, the earliest that matches.
        /// </summary>
        public void remove_DoUpdateRPatternV(_DCalendarControlEvents_DoUpdateRPatternVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoUpdateRPatternVDelegate != null) 
                                        && helper.m_DoUpdateRPatternVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: if the matching helper was the only one, count is 1,
                                // this test fails, and the release below runs. If any other
                                // subscription exists, count is at least 2 and the connection
                                // point is kept.
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoDeleteRPattern.
        /// </summary>
        public void add_DoDeleteRPattern(_DCalendarControlEvents_DoDeleteRPatternEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The connection point used here is the one shared by all helpers, found once per
                // cycle by Init.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoDeleteRPatternDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoDeleteRPattern subscription equal to handler.
        /// </summary>
        public void remove_DoDeleteRPattern(_DCalendarControlEvents_DoDeleteRPatternEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoDeleteRPatternDelegate != null) 
                                        && helper.m_DoDeleteRPatternDelegate.Equals(handler))) {
                                // Removal and Unadvise happen together inside the lock, so no add
                                // on another thread can observe the helper gone from the list but
                                // still registered.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Registers handler for DoDeleteRPatternV. Adding the same handler to DoDeleteRPattern as
        /// well creates a separate helper, since the two events use different slots.
        /// </summary>
        public void add_DoDeleteRPatternV(_DCalendarControlEvents_DoDeleteRPatternVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the DoDeleteRPatternV slot is set, so remove_DoDeleteRPattern will not find
                // this helper even if the handler is the same.
                helper.m_DoDeleteRPatternVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoDeleteRPatternV subscription.
        /// </summary>
        public void remove_DoDeleteRPatternV(_DCalendarControlEvents_DoDeleteRPatternVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoDeleteRPatternVDelegate != null) 
                                        && helper.m_DoDeleteRPatternVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Reached when the list has just gone from one helper to none. The
                                // provider stops holding the connection point until the next add.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DoGetUpcomingEvents.
        /// </summary>
        public void add_DoGetUpcomingEvents(_DCalendarControlEvents_DoGetUpcomingEventsEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // Advise receives the new helper. Earlier helpers in the list keep their own
                // registrations unaffected.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DoGetUpcomingEventsDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes the earliest DoGetUpcomingEvents subscription whose delegate equals handler.
        /// </summary>
        public void remove_DoGetUpcomingEvents(_DCalendarControlEvents_DoGetUpcomingEventsEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Helpers whose DoGetUpcomingEvents slot is null are passed over,
                            // which covers every helper added for a different event.
                            if (((helper.m_DoGetUpcomingEventsDelegate != null) 
                                        && helper.m_DoGetUpcomingEventsDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler to DoGetAllEventsRaw. After a release, this add re-creates the list, so the
        /// earlier helpers and cookies are gone for good.
        /// </summary>
        public void add_DoGetAllEventsRaw(_DCalendarControlEvents_DoGetAllEventsRawEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The handler is stored only after a successful Advise, so a helper never holds a
                // handler without a cookie.
                helper.m_DoGetAllEventsRawDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DoGetAllEventsRaw subscription equal to handler.
        /// </summary>
        public void remove_DoGetAllEventsRaw(_DCalendarControlEvents_DoGetAllEventsRawEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DoGetAllEventsRawDelegate != null) 
                                        && helper.m_DoGetAllEventsRawDelegate.Equals(handler))) {
                                // Example: with list [A: DoGetAllEventsRaw h, B: MouseMove g, C:
                                // DoGetAllEventsRaw h], the call removes A only. With count 3 it
                                // stops, leaving [B, C], so C keeps h subscribed.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to DblClick.
        /// </summary>
        public void add_DblClick(_DCalendarControlEvents_DblClickEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the DblClick slot of this helper is filled. The helper's other event slots
                // are not touched here.
                helper.m_DblClickDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one DblClick subscription equal to handler.
        /// </summary>
        public void remove_DblClick(_DCalendarControlEvents_DblClickEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_DblClickDelegate != null) 
                                        && helper.m_DblClickDelegate.Equals(handler))) {
                                // The match is removed before Unadvise; both run within the lock,
                                // so neither step is visible to another add or remove without the
                                // other.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for MouseDown through its own helper and advise.
        /// </summary>
        public void add_MouseDown(_DCalendarControlEvents_MouseDownEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // A MouseDown registration is independent of any MouseUp or MouseMove
                // registration, even for the same handler object.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one MouseDown subscription equal to handler.
        /// </summary>
        public void remove_MouseDown(_DCalendarControlEvents_MouseDownEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_MouseDownDelegate != null) 
                                        && helper.m_MouseDownDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with list [A: MouseDown h, B: MouseUp h], removing
                                // MouseDown h takes A at count 2, so the loop stops, and B's
                                // MouseUp registration stays active.
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to MouseMove.
        /// </summary>
        public void add_MouseMove(_DCalendarControlEvents_MouseMoveEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The lock is held across this call into the control, so other adds and removes on
                // this provider wait until Advise returns.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseMoveDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one MouseMove subscription equal to handler.
        /// </summary>
        public void remove_MouseMove(_DCalendarControlEvents_MouseMoveEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_MouseMoveDelegate != null) 
                                        && helper.m_MouseMoveDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Nulling the connection point after release means no later call
                                // here uses the released reference; the next add obtains a new one
                                // through Init.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for MouseUp.
        /// </summary>
        public void add_MouseUp(_DCalendarControlEvents_MouseUpEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The handler stays reachable through this helper and the list until
                // remove_MouseUp takes the helper out.
                helper.m_MouseUpDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one MouseUp subscription whose delegate equals handler.
        /// </summary>
        public void remove_MouseUp(_DCalendarControlEvents_MouseUpEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_MouseUpDelegate != null) 
                                        && helper.m_MouseUpDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // The same release path as for every other event: it depends only
                                // on the list's size, not on which event's helper was removed.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to KeyDown.
        /// </summary>
        public void add_KeyDown(_DCalendarControlEvents_KeyDownEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // On first use Init has just run, so this Advise is the first registration on a
                // newly found connection point.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyDownDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one KeyDown subscription.
        /// </summary>
        public void remove_KeyDown(_DCalendarControlEvents_KeyDownEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Example: with list [A: KeyDown h1, B: KeyDown h2, C: KeyDown h1],
                            // remove_KeyDown(h1) removes A. A second call would then scan [B, C],
                            // skip B and remove C.
                            if (((helper.m_KeyDownDelegate != null) 
                                        && helper.m_KeyDownDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Registers handler for KeyDownV, separate from KeyDown.
        /// </summary>
        public void add_KeyDownV(_DCalendarControlEvents_KeyDownVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The KeyDownV slot is filled here. A KeyDown handler with the same delegate lives
                // in a different helper.
                helper.m_KeyDownVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one KeyDownV subscription equal to handler.
        /// </summary>
        public void remove_KeyDownV(_DCalendarControlEvents_KeyDownVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_KeyDownVDelegate != null) 
                                        && helper.m_KeyDownVDelegate.Equals(handler))) {
                                // RemoveAt shifts later entries down by one. That is harmless
                                // because the loop ends right after.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to ViewChanged.
        /// </summary>
        public void add_ViewChanged(_DCalendarControlEvents_ViewChangedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // If this advise is the only one, its helper is also the one whose removal later
                // triggers the release.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ViewChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one ViewChanged subscription equal to handler.
        /// </summary>
        public void remove_ViewChanged(_DCalendarControlEvents_ViewChangedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_ViewChangedDelegate != null) 
                                        && helper.m_ViewChangedDelegate.Equals(handler))) {
                                // Example: with list [A: ViewChanged h] only, count is 1. A is
                                // removed and unadvised, the connection point is released, and
                                // both fields are set to null.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for ContextMenu.
        /// </summary>
        public void add_ContextMenu(_DCalendarControlEvents_ContextMenuEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The cookie written through the out parameter goes into the helper, not into any
                // provider field, so many cookies can be live at once.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ContextMenuDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one ContextMenu subscription equal to handler.
        /// </summary>
        public void remove_ContextMenu(_DCalendarControlEvents_ContextMenuEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A handler equal by target and method matches even if it is a
                            // different delegate instance from the one passed to add_ContextMenu.
                            if (((helper.m_ContextMenuDelegate != null) 
                                        && helper.m_ContextMenuDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to TimeScaleChanged.
        /// </summary>
        public void add_TimeScaleChanged(_DCalendarControlEvents_TimeScaleChangedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Assigning the slot after the cookie, with both still under the lock, leaves the
                // helper fully set up before any remove can examine it.
                helper.m_TimeScaleChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one TimeScaleChanged subscription.
        /// </summary>
        public void remove_TimeScaleChanged(_DCalendarControlEvents_TimeScaleChangedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_TimeScaleChangedDelegate != null) 
                                        && helper.m_TimeScaleChangedDelegate.Equals(handler))) {
                                // Only the first equal helper is taken. Any duplicates added for
                                // the same handler remain until further calls.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for OptionsChanged.
        /// </summary>
        public void add_OptionsChanged(_DCalendarControlEvents_OptionsChangedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // Each advise adds a registration on the control's connection point, which lasts
                // until remove_OptionsChanged unadvises this cookie.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OptionsChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one OptionsChanged subscription equal to handler.
        /// </summary>
        public void remove_OptionsChanged(_DCalendarControlEvents_OptionsChangedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_OptionsChangedDelegate != null) 
                                        && helper.m_OptionsChangedDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // When other helpers remain, only this one registration is undone
                                // and all shared state stays as it was.
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to EventAdded.
        /// </summary>
        public void add_EventAdded(_DCalendarControlEvents_EventAddedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // EventAdded and EventAddedEx are separate slots and separate add methods, so
                // subscribing to one does not subscribe to the other.
                helper.m_EventAddedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one EventAdded subscription equal to handler.
        /// </summary>
        public void remove_EventAdded(_DCalendarControlEvents_EventAddedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_EventAddedDelegate != null) 
                                        && helper.m_EventAddedDelegate.Equals(handler))) {
                                // Example: with list [A: EventAdded h, B: EventAddedEx h],
                                // remove_EventAdded(h) takes A. Because B's EventAdded slot is not
                                // the one filled, B stays advised under EventAddedEx.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for EventDeleted.
        /// </summary>
        public void add_EventDeleted(_DCalendarControlEvents_EventDeletedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The returned cookie must reach the helper before it is listed, since Unadvise
                // cannot identify the registration any other way.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_EventDeletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one EventDeleted subscription.
        /// </summary>
        public void remove_EventDeleted(_DCalendarControlEvents_EventDeletedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_EventDeletedDelegate != null) 
                                        && helper.m_EventDeletedDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // After the release, add calls for any event, not just
                                // EventDeleted, go through Init again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to EventChanged.
        /// </summary>
        public void add_EventChanged(_DCalendarControlEvents_EventChangedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The handler is kept by the helper, and the helper by the list, until the
                // matching remove.
                helper.m_EventChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one EventChanged subscription equal to handler.
        /// </summary>
        public void remove_EventChanged(_DCalendarControlEvents_EventChangedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A helper for another event is passed over by this test even if that
                            // helper holds the very same handler object.
                            if (((helper.m_EventChangedDelegate != null) 
                                        && helper.m_EventChangedDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for PatternAdded.
        /// </summary>
        public void add_PatternAdded(_DCalendarControlEvents_PatternAddedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The new helper is advised before it joins the list, so the list holds only
                // helpers with a valid cookie.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_PatternAddedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one PatternAdded subscription equal to handler.
        /// </summary>
        public void remove_PatternAdded(_DCalendarControlEvents_PatternAddedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_PatternAddedDelegate != null) 
                                        && helper.m_PatternAddedDelegate.Equals(handler))) {
                                // Example: with list [A: PatternAdded h], count is 1. A is
                                // removed, its cookie unadvised, the connection point released,
                                // and both fields set to null.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to PatternDeleted.
        /// </summary>
        public void add_PatternDeleted(_DCalendarControlEvents_PatternDeletedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the PatternDeleted slot is assigned, which is the one remove_PatternDeleted
                // compares.
                helper.m_PatternDeletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one PatternDeleted subscription.
        /// </summary>
        public void remove_PatternDeleted(_DCalendarControlEvents_PatternDeletedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_PatternDeletedDelegate != null) 
                                        && helper.m_PatternDeletedDelegate.Equals(handler))) {
                                // At most one helper changes per call, whatever the number of
                                // equal handlers in the list.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for PatternChanged.
        /// </summary>
        public void add_PatternChanged(_DCalendarControlEvents_PatternChangedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // On success the control holds a new registration for this helper, which is
                // independent of any earlier PatternChanged registrations.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_PatternChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one PatternChanged subscription equal to handler.
        /// </summary>
        public void remove_PatternChanged(_DCalendarControlEvents_PatternChangedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_PatternChangedDelegate != null) 
                                        && helper.m_PatternChangedDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Taken only when no helper of any event remains.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to EventAddedEx, with its own helper separate from EventAdded's.
        /// </summary>
        public void add_EventAddedEx(_DCalendarControlEvents_EventAddedExEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The EventAddedEx slot is distinct from EventAdded, and remove_EventAddedEx
                // checks only this one.
                helper.m_EventAddedExDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one EventAddedEx subscription.
        /// </summary>
        public void remove_EventAddedEx(_DCalendarControlEvents_EventAddedExEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_EventAddedExDelegate != null) 
                                        && helper.m_EventAddedExDelegate.Equals(handler))) {
                                // Example: with list [A: EventAddedEx h, B: EventAddedEx k],
                                // remove_EventAddedEx(k) skips A because h is not equal to k. It
                                // removes B at index 1, and since count 2 > 1 the loop stops.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for EventDeletedEx.
        /// </summary>
        public void add_EventDeletedEx(_DCalendarControlEvents_EventDeletedExEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The handler is recorded in the EventDeletedEx slot, the one compared by
                // remove_EventDeletedEx.
                helper.m_EventDeletedExDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one EventDeletedEx subscription equal to handler.
        /// </summary>
        public void remove_EventDeletedEx(_DCalendarControlEvents_EventDeletedExEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_EventDeletedExDelegate != null) 
                                        && helper.m_EventDeletedExDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // A new connection point is found by the next add, so
                                // registrations from before this release are not reused.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to EventChangedEx.
        /// </summary>
        public void add_EventChangedEx(_DCalendarControlEvents_EventChangedExEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Storing the handler here is what lets remove_EventChangedEx find this helper
                // again by equality.
                helper.m_EventChangedExDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one EventChangedEx subscription.
        /// </summary>
        public void remove_EventChangedEx(_DCalendarControlEvents_EventChangedExEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_EventChangedExDelegate != null) 
                                        && helper.m_EventChangedExDelegate.Equals(handler))) {
                                // If the scan reaches the end without a match, no Unadvise happens
                                // and the list is unchanged.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for IsEditOperationDisabled.
        /// </summary>
        public void add_IsEditOperationDisabled(_DCalendarControlEvents_IsEditOperationDisabledEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The IsEditOperationDisabled slot is separate from the V variant's slot, so each
                // is subscribed and removed on its own.
                helper.m_IsEditOperationDisabledDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one IsEditOperationDisabled subscription equal to handler.
        /// </summary>
        public void remove_IsEditOperationDisabled(_DCalendarControlEvents_IsEditOperationDisabledEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_IsEditOperationDisabledDelegate != null) 
                                        && helper.m_IsEditOperationDisabledDelegate.Equals(handler))) {
                                // Example: with list [A: IsEditOperationDisabledV h, B:
                                // IsEditOperationDisabled h], this method skips A, removes B at
                                // index 1, and stops because count 2 > 1.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to IsEditOperationDisabledV.
        /// </summary>
        public void add_IsEditOperationDisabledV(_DCalendarControlEvents_IsEditOperationDisabledVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only this V slot is filled, so remove_IsEditOperationDisabled will not match the
                // helper.
                helper.m_IsEditOperationDisabledVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one IsEditOperationDisabledV subscription.
        /// </summary>
        public void remove_IsEditOperationDisabledV(_DCalendarControlEvents_IsEditOperationDisabledVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_IsEditOperationDisabledVDelegate != null) 
                                        && helper.m_IsEditOperationDisabledVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Reached only with a one-entry list, which this removal has just
                                // emptied.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for BeforeEditOperation.
        /// </summary>
        public void add_BeforeEditOperation(_DCalendarControlEvents_BeforeEditOperationEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // This slot belongs to BeforeEditOperation alone, and BeforeEditOperationV uses
                // its own.
                helper.m_BeforeEditOperationDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one BeforeEditOperation subscription equal to handler.
        /// </summary>
        public void remove_BeforeEditOperation(_DCalendarControlEvents_BeforeEditOperationEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_BeforeEditOperationDelegate != null) 
                                        && helper.m_BeforeEditOperationDelegate.Equals(handler))) {
                                // The list keeps add order, so with duplicates the oldest matching
                                // registration is the one that goes first.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to BeforeEditOperationV.
        /// </summary>
        public void add_BeforeEditOperationV(_DCalendarControlEvents_BeforeEditOperationVEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                // The helper becomes a sink on the shared connection point under a cookie of its
                // own.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_BeforeEditOperationVDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one BeforeEditOperationV subscription equal to handler.
        /// </summary>
        public void remove_BeforeEditOperationV(_DCalendarControlEvents_BeforeEditOperationVEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_BeforeEditOperationVDelegate != null) 
                                        && helper.m_BeforeEditOperationVDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Runs after the last helper's Unadvise, so no registration is
                                // left on the connection point being released.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for SelectionChanged.
        /// </summary>
        public void add_SelectionChanged(_DCalendarControlEvents_SelectionChangedEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The SelectionChanged slot receives the handler, and this helper matches no other
                // event's remove.
                helper.m_SelectionChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one SelectionChanged subscription.
        /// </summary>
        public void remove_SelectionChanged(_DCalendarControlEvents_SelectionChangedEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_SelectionChangedDelegate != null) 
                                        && helper.m_SelectionChangedDelegate.Equals(handler))) {
                                // Example: with list [A: SelectionChanged h, B: SelectionChanged
                                // h, C: OnReminders g], the first call removes A, and a second
                                // call removes B at index 0 of [B, C]. Each time count exceeds 1,
                                // so C keeps the connection alive.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to OnReminders.
        /// </summary>
        public void add_OnReminders(_DCalendarControlEvents_OnRemindersEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only OnReminders is set on this helper, so it counts toward the list size but
                // matches only remove_OnReminders.
                helper.m_OnRemindersDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one OnReminders subscription equal to handler.
        /// </summary>
        public void remove_OnReminders(_DCalendarControlEvents_OnRemindersEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_OnRemindersDelegate != null) 
                                        && helper.m_OnRemindersDelegate.Equals(handler))) {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                // Frees the connection point held since Init, because the list has
                                // just lost its final helper.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for PrePopulate, which is separate from PrePopulateDay.
        /// </summary>
        public void add_PrePopulate(_DCalendarControlEvents_PrePopulateEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The PrePopulate slot is not the PrePopulateDay slot, so each of the two events
                // needs its own remove.
                helper.m_PrePopulateDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one PrePopulate subscription equal to handler.
        /// </summary>
        public void remove_PrePopulate(_DCalendarControlEvents_PrePopulateEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_PrePopulateDelegate != null) 
                                        && helper.m_PrePopulateDelegate.Equals(handler))) {
                                // Example: with list [A: PrePopulateDay h, B: PrePopulate h],
                                // remove_PrePopulate(h) passes over A, removes B, and stops
                                // because count 2 > 1. A is still advised.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Subscribes handler to BeforeDrawDayViewCell.
        /// </summary>
        public void add_BeforeDrawDayViewCell(_DCalendarControlEvents_BeforeDrawDayViewCellEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The BeforeDrawDayViewCell slot is assigned only after a successful advise, under
                // the same lock as the list insert.
                helper.m_BeforeDrawDayViewCellDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one BeforeDrawDayViewCell subscription equal to handler.
        /// </summary>
        public void remove_BeforeDrawDayViewCell(_DCalendarControlEvents_BeforeDrawDayViewCellEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_BeforeDrawDayViewCellDelegate != null) 
                                        && helper.m_BeforeDrawDayViewCellDelegate.Equals(handler))) {
                                // Dropping the helper from the list is the provider's last
                                // reference to it, apart from the registration that Unadvise ends
                                // next.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Adds handler for BeforeDrawThemeObject.
        /// </summary>
        public void add_BeforeDrawThemeObject(_DCalendarControlEvents_BeforeDrawThemeObjectEventHandler handler) {
            lock (this) {
                // Inline initialization.
                if ((m_ConnectionPoint == null)) {
                    this.Init();
                }
                _DCalendarControlEvents_SinkHelper helper = new _DCalendarControlEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Placing the handler in BeforeDrawThemeObject's slot makes this helper findable
                // only by remove_BeforeDrawThemeObject.
                helper.m_BeforeDrawThemeObjectDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes one BeforeDrawThemeObject subscription.
        /// </summary>
        public void remove_BeforeDrawThemeObject(_DCalendarControlEvents_BeforeDrawThemeObjectEventHandler handler) {
            lock (this) {
                if ((m_aEventSinkHelpers != null)) {
                    int count = m_aEventSinkHelpers.Count;
                    int index = 0;
                    if ((0 < count)) {
                        do {
                            _DCalendarControlEvents_SinkHelper helper = ((_DCalendarControlEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                            if (((helper.m_BeforeDrawThemeObjectDelegate != null) 
                                        && helper.m_BeforeDrawThemeObjectDelegate.Equals(handler))) {
                                // Example: with list [A: BeforeDrawThemeObject h], count is 1. A
                                // is removed and unadvised, and the release path then empties all
                                // shared state.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1)) {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
        }
        
        /// <summary>
        /// Wraps the given object. The cast is the only work done here, so the connection point is
        /// not looked up until the first add. An object that does not support the container
        /// interface fails this cast with InvalidCastException. A null container passes the cast
        /// and fails only when Init calls through it.
        /// </summary>
        public _DCalendarControlEvents_EventProvider(object container) {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Looks up Object's non-public Finalize by reflection and invokes it on this instance.
        /// MethodInfo.Invoke dispatches virtually, so if this type declares a finalizer, that is
        /// what runs. SuppressFinalize afterwards stops the garbage collector from running it
        /// again. Dispose does not read or change the helper list or the connection point directly.
        /// </summary>
        public void Dispose() {
            typeof(object).GetMethod("Finalize", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance).Invoke(this, null);
            // Comes after the invoke, so the finalizer logic has already run once when the garbage
            // collector is told to skip it.
            System.GC.SuppressFinalize(this);
        }
    }
}
