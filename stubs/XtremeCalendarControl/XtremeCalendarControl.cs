// Stand-in for the rest of the XtremeCalendarControl type library: the types the interop sources in XtremeCalendarControl/src name (compile-only),
// plus CalendarGlobalSettingsClass, which the program uses.
using System;

namespace XtremeCalendarControl
{
    public class CalendarGlobalSettingsClass { public string License { get; set; } }
    public interface _DCalendarControlEvents_Event { }
    public delegate void _DCalendarControlEvents_GetItemTextEventHandler();
    public delegate void _DCalendarControlEvents_PrePopulateDayEventHandler();
    public delegate void _DCalendarControlEvents_DoRetrieveDayEventsEventHandler();
    public delegate void _DCalendarControlEvents_DoRemoveAllEventsEventHandler();
    public delegate void _DCalendarControlEvents_DoReadEventEventHandler();
    public delegate void _DCalendarControlEvents_DoReadEventVEventHandler();
    public delegate void _DCalendarControlEvents_DoReadRPatternEventHandler();
    public delegate void _DCalendarControlEvents_DoReadRPatternVEventHandler();
    public delegate void _DCalendarControlEvents_DoCreateEventEventHandler();
    public delegate void _DCalendarControlEvents_DoCreateEventVEventHandler();
    public delegate void _DCalendarControlEvents_DoUpdateEventEventHandler();
    public delegate void _DCalendarControlEvents_DoUpdateEventVEventHandler();
    public delegate void _DCalendarControlEvents_DoDeleteEventEventHandler();
    public delegate void _DCalendarControlEvents_DoDeleteEventVEventHandler();
    public delegate void _DCalendarControlEvents_DoCreateRPatternEventHandler();
    public delegate void _DCalendarControlEvents_DoCreateRPatternVEventHandler();
    public delegate void _DCalendarControlEvents_DoUpdateRPatternEventHandler();
    public delegate void _DCalendarControlEvents_DoUpdateRPatternVEventHandler();
    public delegate void _DCalendarControlEvents_DoDeleteRPatternEventHandler();
    public delegate void _DCalendarControlEvents_DoDeleteRPatternVEventHandler();
    public delegate void _DCalendarControlEvents_DoGetUpcomingEventsEventHandler();
    public delegate void _DCalendarControlEvents_DoGetAllEventsRawEventHandler();
    public delegate void _DCalendarControlEvents_DblClickEventHandler();
    public delegate void _DCalendarControlEvents_MouseDownEventHandler();
    public delegate void _DCalendarControlEvents_MouseMoveEventHandler();
    public delegate void _DCalendarControlEvents_MouseUpEventHandler();
    public delegate void _DCalendarControlEvents_KeyDownEventHandler();
    public delegate void _DCalendarControlEvents_KeyDownVEventHandler();
    public delegate void _DCalendarControlEvents_ViewChangedEventHandler();
    public delegate void _DCalendarControlEvents_ContextMenuEventHandler();
    public delegate void _DCalendarControlEvents_TimeScaleChangedEventHandler();
    public delegate void _DCalendarControlEvents_OptionsChangedEventHandler();
    public delegate void _DCalendarControlEvents_EventAddedEventHandler();
    public delegate void _DCalendarControlEvents_EventDeletedEventHandler();
    public delegate void _DCalendarControlEvents_EventChangedEventHandler();
    public delegate void _DCalendarControlEvents_PatternAddedEventHandler();
    public delegate void _DCalendarControlEvents_PatternDeletedEventHandler();
    public delegate void _DCalendarControlEvents_PatternChangedEventHandler();
    public delegate void _DCalendarControlEvents_EventAddedExEventHandler();
    public delegate void _DCalendarControlEvents_EventDeletedExEventHandler();
    public delegate void _DCalendarControlEvents_EventChangedExEventHandler();
    public delegate void _DCalendarControlEvents_IsEditOperationDisabledEventHandler();
    public delegate void _DCalendarControlEvents_IsEditOperationDisabledVEventHandler();
    public delegate void _DCalendarControlEvents_BeforeEditOperationEventHandler();
    public delegate void _DCalendarControlEvents_BeforeEditOperationVEventHandler();
    public delegate void _DCalendarControlEvents_SelectionChangedEventHandler();
    public delegate void _DCalendarControlEvents_OnRemindersEventHandler();
    public delegate void _DCalendarControlEvents_PrePopulateEventHandler();
    public delegate void _DCalendarControlEvents_BeforeDrawDayViewCellEventHandler();
    public delegate void _DCalendarControlEvents_BeforeDrawThemeObjectEventHandler();
    public sealed class _DCalendarControlEvents_SinkHelper
    {
        public int m_dwCookie;
        public _DCalendarControlEvents_GetItemTextEventHandler m_GetItemTextDelegate;
        public _DCalendarControlEvents_PrePopulateDayEventHandler m_PrePopulateDayDelegate;
        public _DCalendarControlEvents_DoRetrieveDayEventsEventHandler m_DoRetrieveDayEventsDelegate;
        public _DCalendarControlEvents_DoRemoveAllEventsEventHandler m_DoRemoveAllEventsDelegate;
        public _DCalendarControlEvents_DoReadEventEventHandler m_DoReadEventDelegate;
        public _DCalendarControlEvents_DoReadEventVEventHandler m_DoReadEventVDelegate;
        public _DCalendarControlEvents_DoReadRPatternEventHandler m_DoReadRPatternDelegate;
        public _DCalendarControlEvents_DoReadRPatternVEventHandler m_DoReadRPatternVDelegate;
        public _DCalendarControlEvents_DoCreateEventEventHandler m_DoCreateEventDelegate;
        public _DCalendarControlEvents_DoCreateEventVEventHandler m_DoCreateEventVDelegate;
        public _DCalendarControlEvents_DoUpdateEventEventHandler m_DoUpdateEventDelegate;
        public _DCalendarControlEvents_DoUpdateEventVEventHandler m_DoUpdateEventVDelegate;
        public _DCalendarControlEvents_DoDeleteEventEventHandler m_DoDeleteEventDelegate;
        public _DCalendarControlEvents_DoDeleteEventVEventHandler m_DoDeleteEventVDelegate;
        public _DCalendarControlEvents_DoCreateRPatternEventHandler m_DoCreateRPatternDelegate;
        public _DCalendarControlEvents_DoCreateRPatternVEventHandler m_DoCreateRPatternVDelegate;
        public _DCalendarControlEvents_DoUpdateRPatternEventHandler m_DoUpdateRPatternDelegate;
        public _DCalendarControlEvents_DoUpdateRPatternVEventHandler m_DoUpdateRPatternVDelegate;
        public _DCalendarControlEvents_DoDeleteRPatternEventHandler m_DoDeleteRPatternDelegate;
        public _DCalendarControlEvents_DoDeleteRPatternVEventHandler m_DoDeleteRPatternVDelegate;
        public _DCalendarControlEvents_DoGetUpcomingEventsEventHandler m_DoGetUpcomingEventsDelegate;
        public _DCalendarControlEvents_DoGetAllEventsRawEventHandler m_DoGetAllEventsRawDelegate;
        public _DCalendarControlEvents_DblClickEventHandler m_DblClickDelegate;
        public _DCalendarControlEvents_MouseDownEventHandler m_MouseDownDelegate;
        public _DCalendarControlEvents_MouseMoveEventHandler m_MouseMoveDelegate;
        public _DCalendarControlEvents_MouseUpEventHandler m_MouseUpDelegate;
        public _DCalendarControlEvents_KeyDownEventHandler m_KeyDownDelegate;
        public _DCalendarControlEvents_KeyDownVEventHandler m_KeyDownVDelegate;
        public _DCalendarControlEvents_ViewChangedEventHandler m_ViewChangedDelegate;
        public _DCalendarControlEvents_ContextMenuEventHandler m_ContextMenuDelegate;
        public _DCalendarControlEvents_TimeScaleChangedEventHandler m_TimeScaleChangedDelegate;
        public _DCalendarControlEvents_OptionsChangedEventHandler m_OptionsChangedDelegate;
        public _DCalendarControlEvents_EventAddedEventHandler m_EventAddedDelegate;
        public _DCalendarControlEvents_EventDeletedEventHandler m_EventDeletedDelegate;
        public _DCalendarControlEvents_EventChangedEventHandler m_EventChangedDelegate;
        public _DCalendarControlEvents_PatternAddedEventHandler m_PatternAddedDelegate;
        public _DCalendarControlEvents_PatternDeletedEventHandler m_PatternDeletedDelegate;
        public _DCalendarControlEvents_PatternChangedEventHandler m_PatternChangedDelegate;
        public _DCalendarControlEvents_EventAddedExEventHandler m_EventAddedExDelegate;
        public _DCalendarControlEvents_EventDeletedExEventHandler m_EventDeletedExDelegate;
        public _DCalendarControlEvents_EventChangedExEventHandler m_EventChangedExDelegate;
        public _DCalendarControlEvents_IsEditOperationDisabledEventHandler m_IsEditOperationDisabledDelegate;
        public _DCalendarControlEvents_IsEditOperationDisabledVEventHandler m_IsEditOperationDisabledVDelegate;
        public _DCalendarControlEvents_BeforeEditOperationEventHandler m_BeforeEditOperationDelegate;
        public _DCalendarControlEvents_BeforeEditOperationVEventHandler m_BeforeEditOperationVDelegate;
        public _DCalendarControlEvents_SelectionChangedEventHandler m_SelectionChangedDelegate;
        public _DCalendarControlEvents_OnRemindersEventHandler m_OnRemindersDelegate;
        public _DCalendarControlEvents_PrePopulateEventHandler m_PrePopulateDelegate;
        public _DCalendarControlEvents_BeforeDrawDayViewCellEventHandler m_BeforeDrawDayViewCellDelegate;
        public _DCalendarControlEvents_BeforeDrawThemeObjectEventHandler m_BeforeDrawThemeObjectDelegate;
        internal _DCalendarControlEvents_SinkHelper() { }
    }
    public interface _DCalendarCaptionBarEvents { }
    public interface _DCalendarCaptionBarEvents_Event { }
    public interface _DCalendarCaptionBar { }
    public interface CalendarCaptionBar { }
    public interface CalendarControl { }
    public delegate void _DCalendarCaptionBarEvents_ExpandButtonClickEventHandler();
    public delegate void _DCalendarCaptionBarEvents_BeforeItemClickEventHandler(CalendarCaptionBarThemeObject item, ref bool handled);
    public delegate void _DCalendarCaptionBarEvents_BeforeItemClickVEventHandler(CalendarCaptionBarThemeObject item, ref object handled);
    public interface _DDatePickerEvents { }
    public interface _DDatePickerEvents_Event { }
    public interface DatePickerDayMetrics { }
    public delegate void _DDatePickerEvents_SelectionChangedEventHandler();
    public delegate void _DDatePickerEvents_DayMetricsEventHandler(DateTime day, DatePickerDayMetrics metrics);
    public delegate void _DDatePickerEvents_MonthChangedEventHandler();
    public delegate void _DDatePickerEvents_MouseMoveEventHandler(short button, short shift, int x, int y);
    public delegate void _DDatePickerEvents_KeyDownEventHandler(ref short keyCode, short shift);
    public interface CalendarThemeFormulaMulDivC { }
    public interface CalendarThemeEventIconsToDraw { }
    public interface CalendarThemeColorGradient { }
    public interface CalendarThemeFontColor { }
    public interface CalendarThemeHeaderText { }
    public interface CalendarThemeHeaderBackground { }
    public interface CalendarThemeOffice2007MonthViewWeekHeader { }
}

namespace stdole
{
    public struct OLE_COLOR { }
}
