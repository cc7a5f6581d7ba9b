/*
 * Sets the style of events in the month view. The two gripper colors are set by value at DispIds
 * 100 and 101, the normal and selected font-color sets sit at 110 and 111, and the height formula
 * and icon set sit at 112 and 113. Its members and ids line up with the day-view single-day event
 * interface, but it has its own Guid.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, Guid("CED6A222-F47D-4244-9C33-4A051E72B419"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007MonthViewEvent
    {
        [DispId(100), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBorderColor { [DispId(100), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(100), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(0x65), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBackgroundColor { [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(110)]
        CalendarThemeOffice2007EventFontsColors Normal { [DispId(110), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x6f)]
        CalendarThemeOffice2007EventFontsColors Selected { [DispId(0x6f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// 0x70 and 0x71 are 112 and 113, directly after Selected at 0x6f (111).
        /// </summary>
        [DispId(0x70)]
        CalendarThemeFormulaMulDivC HeightFormula { [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(0x70)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x71)]
        CalendarThemeEventIconsToDraw EventIconsToDraw { [DispId(0x71), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
