/*
 * Declares the handler signature for raising events that carry a _ISMSOCXEvents_ClipEvent
 * argument.
 */
namespace AxWirelessDevStudioDemo
{
    
    
    public delegate void _ISMSOCXEvents_ClipEventHandler(object sender, _ISMSOCXEvents_ClipEvent e);
}
