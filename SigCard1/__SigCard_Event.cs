namespace SigCard1 {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// .NET event interface of the __SigCard source interface, served by __SigCard_EventProvider.
    /// </summary>
    [ComEventInterface(typeof(__SigCard), typeof(__SigCard_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComVisible(false)]
    public interface __SigCard_Event {
        
        event __SigCard_CardReceivedEventHandler CardReceived;
    }
}
