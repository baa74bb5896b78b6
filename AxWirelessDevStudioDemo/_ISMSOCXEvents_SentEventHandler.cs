/*
 * Declares the handler signature for raising events that carry a _ISMSOCXEvents_SentEvent
 * argument.
 */
namespace AxWirelessDevStudioDemo
{
    
    
    public delegate void _ISMSOCXEvents_SentEventHandler(object sender, _ISMSOCXEvents_SentEvent e);
}
