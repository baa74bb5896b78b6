/*
 * Declares the handler signature for raising events that carry a _ISMSOCXEvents_ReceiveEvent
 * argument.
 */
namespace AxWirelessDevStudioDemo
{
    
    
    public delegate void _ISMSOCXEvents_ReceiveEventHandler(object sender, _ISMSOCXEvents_ReceiveEvent e);
}
