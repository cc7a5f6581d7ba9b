/*
 * Groups the colors and fonts of one event state. The border color is set by value, while a
 * gradient background and four text parts (subject, location, body and start/end) are each
 * returned as their own font-color object. The event interfaces hand out two of these, one under
 * Normal and one under Selected.
 */
namespace XtremeCalendarControl
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using stdole;

    [ComImport, Guid("4C5C3A23-15F6-4535-AE5A-02C512DDE103"), TypeLibType(TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface CalendarThemeOffice2007EventFontsColors
    {
        [DispId(1), ComAliasName("stdole.OLE_COLOR")]
        uint BorderColor { [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(1), MethodImpl(MethodImplOptions.InternalCall)] set; }
        /// <summary>
        /// This is getter only, so the object cannot be replaced; the gradient is changed by
        /// setting properties on the returned object.
        /// </summary>
        [DispId(10)]
        CalendarThemeColorGradient Background { [DispId(10), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(11)]
        CalendarThemeFontColor Subject { [DispId(11), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(12)]
        CalendarThemeFontColor Location { [DispId(12), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(13)]
        CalendarThemeFontColor Body { [DispId(13), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(14)]
        CalendarThemeFontColor StartEnd { [DispId(14), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }
}
