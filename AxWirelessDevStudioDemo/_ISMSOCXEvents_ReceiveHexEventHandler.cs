/*
 * Declares the handler signature for raising events that carry a _ISMSOCXEvents_ReceiveHexEvent
 * argument.
 */
namespace AxWirelessDevStudioDemo
{
    
    
    public delegate void _ISMSOCXEvents_ReceiveHexEventHandler(object sender, _ISMSOCXEvents_ReceiveHexEvent e);
}
