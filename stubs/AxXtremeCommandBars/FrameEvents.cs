// Stand-in for the AxXtremeCommandBars wrapper: the frame event-argument classes the interop.cs in AxXtremeCommandBars/src names (compile-only).
namespace AxXtremeCommandBars
{
    /// <summary>
    /// Empty here, unlike the wrapper's event classes, which carry each event's arguments in
    /// fields.
    /// </summary>
    public class _DCommandBarsFrameEvents_GetClientBordersWidthEvent { }
    public class _DCommandBarsFrameEvents_InitCommandsPopupEvent { }
    public class _DCommandBarsFrameEvents_OLECompleteDragEvent { }
    public class _DCommandBarsFrameEvents_OLEStartDragEvent { }
    public class _DCommandBarsFrameEvents_RepositionAlignedControlsEvent { }
    public class _DCommandBarsFrameEvents_ResizeClientEvent { }
    public class _DCommandBarsFrameEvents_ToolBarContextMenuEvent { }
    public class _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent { }
    public class _DCommandBarsFrameEvents_TrackingModeChangedEvent { }
    public class _DCommandBarsFrameEvents_UpdateEvent { }
}
