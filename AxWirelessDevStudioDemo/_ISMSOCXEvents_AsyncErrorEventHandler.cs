namespace AxWirelessDevStudioDemo
{
    
    
    /// <summary>
    /// Handler for async errors; sender is the hosting control and e carries the event's arguments.
    /// </summary>
    public delegate void _ISMSOCXEvents_AsyncErrorEventHandler(object sender, _ISMSOCXEvents_AsyncErrorEvent e);
}
