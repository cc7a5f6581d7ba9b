/*
 * Describes month-view multi-day events with the same six members and DispIds as the month-view
 * event interface. Gripper colors are set by value, while the font-color sets, height formula and
 * icon set are nested objects. It is reached through the month-view day theme's MultiDayEvent
 * getter.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, Guid("C7555999-FB00-4124-B15E-1E6DD46E933E"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007MonthViewEventMultiDay
    {
        /// <summary>
        /// Of the day cell's two event styles, only this multi-day one has gripper colors; its
        /// single-day counterpart starts at DispId 110.
        /// </summary>
        [DispId(100), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBorderColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(100)] get; [DispId(100), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(0x65), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBackgroundColor { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x65)] get; [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(110)]
        CalendarThemeOffice2007EventFontsColors Normal { [DispId(110), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x6f)]
        CalendarThemeOffice2007EventFontsColors Selected { [DispId(0x6f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x70)]
        CalendarThemeFormulaMulDivC HeightFormula { [DispId(0x70), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x71)]
        CalendarThemeEventIconsToDraw EventIconsToDraw { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x71)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
