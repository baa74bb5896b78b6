/*
 * Declares the handler signature for raising events that carry a _ISMSOCXEvents_CallWaitingEvent
 * argument.
 */
namespace AxWirelessDevStudioDemo
{
    
    
    public delegate void _ISMSOCXEvents_CallWaitingEventHandler(object sender, _ISMSOCXEvents_CallWaitingEvent e);
}
