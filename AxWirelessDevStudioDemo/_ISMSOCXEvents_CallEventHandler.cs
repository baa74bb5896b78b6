namespace AxWirelessDevStudioDemo
{
    
    
    /// <summary>
    /// Handler for incoming calls; sender is the hosting control and e holds the call type.
    /// </summary>
    public delegate void _ISMSOCXEvents_CallEventHandler(object sender, _ISMSOCXEvents_CallEvent e);
}
