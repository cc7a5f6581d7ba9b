/*
 * Describes a header strip in the Office 2007 calendar theme. Base colors for ordinary days and
 * for today are plain values, while left-right and center text, the height formula and four
 * backgrounds are returned as nested objects. The four backgrounds cover each pairing of today or
 * not with selected or not. Month view uses this interface for its header, its week-day header and
 * each day's header.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, Guid("F4482107-40A9-4765-9E0A-635319BAE72C"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007Header
    {
        /// <summary>
        /// DispIds start at 1 for the nested objects and place the two colors last, at 9 and 8;
        /// dispatch follows these numbers, not the order in the source.
        /// </summary>
        [DispId(9), ComAliasName("stdole.OLE_COLOR")]
        uint BaseColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(9)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(9)] set; }
        [DispId(8), ComAliasName("stdole.OLE_COLOR")]
        uint TodayBaseColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(8)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(8)] set; }
        [DispId(1)]
        CalendarThemeHeaderText TextLeftRight { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(2)]
        CalendarThemeHeaderText TextCenter { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(3)]
        CalendarThemeFormulaMulDivC HeightFormula { [DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Ids 4 through 7 run normal, selected, today and today-selected.
        /// </summary>
        [DispId(4)]
        CalendarThemeHeaderBackground BackgroundNormal { [DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(5)]
        CalendarThemeHeaderBackground BackgroundSelected { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(6)]
        CalendarThemeHeaderBackground BackgroundToday { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(7)]
        CalendarThemeHeaderBackground BackgroundTodaySelected { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
