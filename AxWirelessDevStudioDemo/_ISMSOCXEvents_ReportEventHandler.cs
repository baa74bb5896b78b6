/*
 * Declares the handler signature for raising events that carry a _ISMSOCXEvents_ReportEvent
 * argument.
 */
namespace AxWirelessDevStudioDemo
{
    
    
    public delegate void _ISMSOCXEvents_ReportEventHandler(object sender, _ISMSOCXEvents_ReportEvent e);
}
