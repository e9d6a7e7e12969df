namespace SigCard1 {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// The control's coclass interface: the _SigCard members and the CardReceived event.
    /// </summary>
    [ComImport()]
    [Guid("065C1940-2D4A-4B06-8CB6-EFF689A7D035")]
    [CoClass(typeof(SigCardClass))]
    public interface SigCard : _SigCard, __SigCard_Event {
    }
}
