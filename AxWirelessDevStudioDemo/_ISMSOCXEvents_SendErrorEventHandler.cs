/*
 * Declares the handler signature for raising events that carry a _ISMSOCXEvents_SendErrorEvent
 * argument.
 */
namespace AxWirelessDevStudioDemo
{
    
    
    public delegate void _ISMSOCXEvents_SendErrorEventHandler(object sender, _ISMSOCXEvents_SendErrorEvent e);
}
