/*
 * Defines the callback side of the card component: the component raises CardReceived on the
 * dispatch-only __SigCard interface, and managed subscribers receive it through the parameterless
 * delegate.
 */
namespace SigCard1
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;


    /// <summary>
    /// Signature must match CardReceived on __SigCard, which takes no arguments and returns
    /// nothing.
    /// </summary>
    [ComVisible(false)]
    public delegate void __SigCard_CardReceivedEventHandler();
    
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("5E982675-1C4E-4566-9A0E-ED2749F37FD4")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface __SigCard
    {
        #region Methods

        /// <summary>
        /// PreserveSig keeps the declared signature as it is, so the runtime does not turn a
        /// failing HRESULT into an exception.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        void CardReceived();

        #endregion
    }
}
