/*
 * Declares the dispatch interface for general event theme settings. It carries the same gripper
 * colors and normal and selected font-color sets, at the same DispIds, as the single-day event
 * interface, but has no height formula or icon set.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, Guid("9EAC5FD7-E157-48AE-9322-613A5DB40C79"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007Event
    {
        /// <summary>
        /// An OLE_COLOR value is laid out as 0x00BBGGRR, so pure red is 0x000000FF; a high byte of
        /// 0x80 marks a system color index instead.
        /// </summary>
        [DispId(100), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBorderColor { [DispId(100), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(100), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(0x65), ComAliasName("stdole.OLE_COLOR")]
        uint GripperBackgroundColor { [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(0x65), MethodImpl(MethodImplOptions.InternalCall)] set; }
        [DispId(110)]
        CalendarThemeOffice2007EventFontsColors Normal { [DispId(110), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x6f)]
        CalendarThemeOffice2007EventFontsColors Selected { [DispId(0x6f), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
