/*
 * Hosts a COM control in Windows Forms: AxSigCard forwards its property and methods to the
 * interface held in ocx, and turns the control's CardReceived notification into a .NET event.
 * AxHost calls AttachInterfaces to fill ocx, then CreateSink to connect the multicaster to the
 * control's event source, and DetachSink to release that connection. Events travel from the COM
 * object to AxSigCardEventMulticaster.CardReceived, then to RaiseOnCardReceived, then to the
 * handlers added through CardReceived. Every forwarding member throws InvalidActiveXStateException
 * while ocx is still null.
 */
namespace AxSigCard1{
    
    
    [System.Windows.Forms.AxHost.ClsidAttribute("{e3e7da30-203b-4ffc-a3e1-7e61748a5b90}")]
    [System.ComponentModel.DefaultEventAttribute("CardReceived")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxSigCard : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Set by AttachInterfaces or by the CreateHandle fallback, and null until then, which is
        /// why each forwarding member checks it first.
        /// </summary>
        private SigCard1._SigCard ocx;
        
        /// <summary>
        /// Created in CreateSink or in the CreateHandle fallback; it receives calls from the COM
        /// object and passes them to this control.
        /// </summary>
        private AxSigCardEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Kept so DetachSink can disconnect the multicaster from the control.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;

        /// <summary>
        /// Delegate chain behind the CardReceived event; it is null while no handler is attached.
        /// </summary>
        private System.EventHandler cardReceivedHandler;
        
        /// <summary>
        /// The GUID passed to the base must match the ClsidAttribute above, because AxHost creates
        /// the COM object from it.
        /// </summary>
        public AxSigCard() : 
                base("e3e7da30-203b-4ffc-a3e1-7e61748a5b90") {
        }

        public event System.EventHandler CardReceived
        {
            // Synchronized makes add and remove lock on this instance, so concurrent subscribers
            // cannot overwrite each other's combined chain.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            add
            {
                cardReceivedHandler = (System.EventHandler)System.Delegate.Combine(cardReceivedHandler, value);
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            remove
            {
                // Removing a handler that was never added leaves the chain unchanged, and removing
                // the last one leaves null, which RaiseOnCardReceived checks for.
                cardReceivedHandler = (System.EventHandler)System.Delegate.Remove(cardReceivedHandler, value);
            }
        }

        /// <summary>
        /// Hidden keeps the designer from writing this value into generated form code, and the
        /// DispId identifies the property on the COM interface.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(1745027072)]
        public virtual short MSRType {
            get {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MSRType", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return ocx.MSRType;
            }
            set {
                if ((ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("MSRType", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                ocx.MSRType = value;
            }
        }
        
        /// <summary>
        /// State goes by reference, so the control may write a value back into the caller's
        /// variable.
        /// </summary>
        public virtual short SetCardState(ref short state) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetCardState", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.SetCardState(ref state);
        }
        
        /// <summary>
        /// Like GetCardData and GetCardState, this returns the interface's result as a plain
        /// object, so callers must cast it.
        /// </summary>
        public virtual object GetComPort() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetComPort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetComPort();
        }
        
        public virtual void SetComPort(ref short portnum) {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetComPort", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            ocx.SetComPort(ref portnum);
        }
        
        public virtual object GetCardData() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetCardData", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetCardData();
        }
        
        public virtual object GetCardState() {
            if ((ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("GetCardState", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return ocx.GetCardState();
        }
        
        /// <summary>
        /// If ocx is null or the connection fails, the exception is discarded and cookie is left
        /// unassigned.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxSigCardEventMulticaster(this);
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(SigCard1.__SigCard));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Any exception from Disconnect is discarded, including one caused by a cookie that
        /// CreateSink never assigned.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// If the cast fails, ocx stays null, and later calls throw InvalidActiveXStateException.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                this.ocx = ((SigCard1._SigCard)(this.GetOcx()));
            }
            catch (System.Exception) {
            }
        }
        
        /// <summary>
        /// Where the base cannot host ActiveX (Mono off Windows), the control is created from its
        /// ProgId and its CardReceived is joined to the multicaster, with no window of its own.
        /// </summary>
        protected override void CreateHandle() {
            try {
                base.CreateHandle();
            }
            catch (System.NotSupportedException) {
                // Skipping creation when ocx is already set means a repeated CreateHandle neither
                // makes a second object nor subscribes twice.
                if ((this.ocx == null)) {
                    this.ocx = ((SigCard1._SigCard)(Microsoft.VisualBasic.Interaction.CreateObject("SigCard1.SigCard", "")));
                    this.eventMulticaster = new AxSigCardEventMulticaster(this);
                    ((SigCard1.__SigCard_Event)(this.ocx)).CardReceived += new SigCard1.__SigCard_CardReceivedEventHandler(this.eventMulticaster.CardReceived);
                }
            }
        }
        
        /// <summary>
        /// Called by the multicaster with the control as sender; it does nothing when no handler is
        /// attached.
        /// </summary>
        internal void RaiseOnCardReceived(object sender, System.EventArgs e) {
            if ((this.cardReceivedHandler != null)) {
                this.cardReceivedHandler(sender, e);
            }
        }
    }
    
    /// <summary>
    /// Implements the control's event source interface so COM can call into it, and each call is
    /// passed on to the parent control.
    /// </summary>
    public class AxSigCardEventMulticaster : SigCard1.__SigCard {
        
        private AxSigCard parent;
        
        public AxSigCardEventMulticaster(AxSigCard parent) {
            this.parent = parent;
        }
        
        public virtual void CardReceived() {
            // The sender is the parent control rather than the multicaster, and each notification
            // gets a new EventArgs.
            this.parent.RaiseOnCardReceived(this.parent, new System.EventArgs());
        }
    }
}
