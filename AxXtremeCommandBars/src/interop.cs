#pragma warning disable 1591

namespace AxXtremeCommandBars {
    /// <summary>
    ///_DCommandBarsFrameEvents_GetClientBordersWidthEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_GetClientBordersWidthEventHandler(object sender, _DCommandBarsFrameEvents_GetClientBordersWidthEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_InitCommandsPopupEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_InitCommandsPopupEventHandler(object sender, _DCommandBarsFrameEvents_InitCommandsPopupEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_OLECompleteDragEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_OLECompleteDragEventHandler(object sender, _DCommandBarsFrameEvents_OLECompleteDragEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_OLEStartDragEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_OLEStartDragEventHandler(object sender, _DCommandBarsFrameEvents_OLEStartDragEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_RepositionAlignedControlsEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_RepositionAlignedControlsEventHandler(object sender, _DCommandBarsFrameEvents_RepositionAlignedControlsEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_ResizeClientEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_ResizeClientEventHandler(object sender, _DCommandBarsFrameEvents_ResizeClientEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_ToolBarContextMenuEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_ToolBarContextMenuEventHandler(object sender, _DCommandBarsFrameEvents_ToolBarContextMenuEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_ToolBarVisibleChangedEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_ToolBarVisibleChangedEventHandler(object sender, _DCommandBarsFrameEvents_ToolBarVisibleChangedEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_TrackingModeChangedEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_TrackingModeChangedEventHandler(object sender, _DCommandBarsFrameEvents_TrackingModeChangedEvent e);
    
    /// <summary>
    ///_DCommandBarsFrameEvents_UpdateEventHandler delegate
    /// </summary>
    public delegate void _DCommandBarsFrameEvents_UpdateEventHandler(object sender, _DCommandBarsFrameEvents_UpdateEvent e);
}

#pragma warning restore 1591
