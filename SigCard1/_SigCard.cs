 /*
  * Declares the managed view of a hidden, dual, dispatchable COM interface that is identified by
  * its GUID, with a short MSRType property and methods to read card state and data and to get or
  * set a COM port and card state. The runtime routes each call to the COM object by the slot order
  * and DispIds given here.
  */
 namespace SigCard1
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    [ComImport]
    [Guid("065C1940-2D4A-4B06-8CB6-EFF689A7D035")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _SigCard
    {
        /// <summary>
        /// Reserves vtable slots before MSRType and GetCardState so the interface's slots line up
        /// with the COM layout; removing or reordering entries shifts every later call.
        /// </summary>
        [SpecialName]
        void _VtblGap7_482();

        /// <summary>
        /// The runtime supplies both accessors and forwards them to the COM object.
        /// </summary>
        [DispId(1745027072)]
        short MSRType {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
            set;
        }
        #region Methods

        /// <summary>
        /// The returned VARIANT arrives as an object, so callers must check or cast its runtime
        /// type.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
	    [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x60030002)]
        object GetCardState();

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
	    [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x60030003)]
        object GetCardData();

        /// <summary>
        /// The port number goes by reference both ways, so the COM side may change it and the
        /// caller sees the new value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030004)]
        void SetComPort([In] [Out] ref short portnum);

        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
	    [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x60030005)]
        object GetComPort();

        /// <summary>
        /// Passes the state by reference like SetComPort and returns the COM call's short result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(0x60030008)]
        short SetCardState([In] [Out] ref short state);

        #endregion
    }
}
