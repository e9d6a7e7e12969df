/*
 * Wraps a COM card component whose members have no managed bodies, so every call and property
 * access here is carried out by the registered component. Results of GetCardState, GetCardData and
 * GetComPort arrive as object, and SetComPort and SetCardState pass their short by reference.
 * CardReceived subscriptions go through the __SigCard source interface.
 */
namespace SigCard1 {
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// COM coclass; its methods dispatch through the listed DispIds to the registered component.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("E3E7DA30-203B-4FFC-A3E1-7E61748A5B90")]
    [ComSourceInterfaces("SigCard1.__SigCard\0\0")]
    [ComImport()]
    public class SigCardClass : _SigCard, SigCard, __SigCard_Event {
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern void _VtblGap7_482();
        
        [DispId(1745027072)]
        public virtual extern short MSRType {
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall)]
            set;
        }
        
        /// <summary>
        /// MarshalAs Struct converts the returned VARIANT into a boxed managed value, so callers
        /// must cast the object to the type they expect.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030002)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetCardState();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030003)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetCardData();
        
        /// <summary>
        /// The port number travels by reference both ways, so after the call the caller's variable
        /// may hold a value the component wrote back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030004)]
        public virtual extern void SetComPort([In] [Out] ref short portnum);
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030005)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object GetComPort();
        
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030008)]
        public virtual extern short SetCardState([In] [Out] ref short state);
        
        public virtual extern event __SigCard_CardReceivedEventHandler CardReceived;
    }
}
