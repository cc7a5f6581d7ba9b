/*
 * Describes single-day events drawn inside a month-view day cell, reached through that cell's
 * SingleDayEvent getter. It has no gripper colors, so only getters for nested objects remain and
 * nothing here is set directly. Colors and fonts are changed on the returned Normal or Selected
 * object.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, Guid("173ED7E1-4F8E-48ED-9641-9392F6D61EF2"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007MonthViewEventSingleDay
    {
        /// <summary>
        /// The ids keep the 110 to 113 numbering of the other event interfaces even without 100 and
        /// 101.
        /// </summary>
        [DispId(110)]
        CalendarThemeOffice2007EventFontsColors Normal { [DispId(110), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x6f)]
        CalendarThemeOffice2007EventFontsColors Selected { [DispId(0x6f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x70)]
        CalendarThemeFormulaMulDivC HeightFormula { [DispId(0x70), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x71)]
        CalendarThemeEventIconsToDraw EventIconsToDraw { [DispId(0x71), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
