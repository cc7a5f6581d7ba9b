/*
 * Exposes the drawing settings of a day-view single-day event as a late-bound COM dispatch
 * interface. The two gripper colors are read and written as values. The normal and selected
 * font-color sets, the height formula and the icon set are reached as nested theme objects and
 * edited through their own properties.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    /// <summary>
    /// Calls are dispatched by DispId through IDispatch, so each number, not member order, must
    /// match the native type library.
    /// </summary>
    [ComImport, Guid("6235DEE4-90F8-447D-A875-89BD6BB8E409"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007DayViewEventSingleDay
    {
        [DispId(100), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBorderColor { [DispId(100), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(100), MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// 0x65 is 101, the id right after the border color's 100; Normal and Selected follow at
        /// 110 and 111.
        /// </summary>
        [DispId(0x65), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBackgroundColor { [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)] set; }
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
