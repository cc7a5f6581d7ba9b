/*
 * Holds the theme for one day cell of the month view. Five cell colors (border, today border,
 * light and dark backgrounds, and selected background) are set directly by value. The day header
 * and the multi-day and single-day event styles are nested objects reached through getters. Colors
 * take DispIds 1 to 5 and nested objects take 10 to 12.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, Guid("A1DE2838-8CF3-4F28-83E8-8C2AE9A1D87B"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007MonthViewDay
    {
        /// <summary>
        /// Each color is a uint holding an OLE_COLOR, and writing it goes through IDispatch to the
        /// native theme object.
        /// </summary>
        [DispId(1), ComAliasName("stdole.OLE_COLOR")]
        uint BorderColor { [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(1)] set; }
        [DispId(2), ComAliasName("stdole.OLE_COLOR")]
        uint TodayBorderColor { [DispId(2), MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(2)] set; }
        [DispId(3), ComAliasName("stdole.OLE_COLOR")]
        uint BackgroundLightColor { [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(3), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(4), ComAliasName("stdole.OLE_COLOR")]
        uint BackgroundDarkColor { [DispId(4), MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(4)] set; }
        [DispId(5), ComAliasName("stdole.OLE_COLOR")]
        uint BackgroundSelectedColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(5)] get; [DispId(5), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(10)]
        CalendarThemeOffice2007Header Header { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Multi-day and single-day events get distinct interfaces, and only the multi-day one has
        /// gripper colors.
        /// </summary>
        [DispId(11)]
        CalendarThemeOffice2007MonthViewEventMultiDay MultiDayEvent { [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(12)]
        CalendarThemeOffice2007MonthViewEventSingleDay SingleDayEvent { [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
