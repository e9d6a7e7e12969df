namespace SigCard1 {
    using System.Runtime.InteropServices;
    
    
    // CLASS:    __SigCard_SinkHelper
    // 
    // If a coclass implements multiple event interfaces, you will have
    // multiple sink helper classes. Since the helper classes all appear
    // as inner classes of the CoClass, they would each have the same name,
    // __SigCard.SinkHelper. In order to differentiate them, we prefix each
    // class name with the fully qualified name of the event interface that
    // it implements.
    // 
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __SigCard_SinkHelper : __SigCard   {
        /// <summary>
        /// Only the CardReceived callback reads this; it stays null until the provider assigns it
        /// after Advise succeeds.
        /// </summary>
        public __SigCard_CardReceivedEventHandler m_CardReceivedDelegate;

        /// <summary>
        /// Cookie returned by Advise; Unadvise needs this exact value to detach this sink.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the COM source on each card; does nothing while no handler is set.
        /// </summary>
        public void CardReceived() {
            if ((m_CardReceivedDelegate != null)) {
                m_CardReceivedDelegate();
            }
        }

        internal __SigCard_SinkHelper() {
            m_dwCookie = 0;
            m_CardReceivedDelegate = null;
        }
    }
}
