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
    [InterfaceType((short)2)]
    [Guid("5E982675-1C4E-4566-9A0E-ED2749F37FD4")]
    [TypeLibType((short)0x1090)]
    public interface __SigCard
    {
        #region Methods

        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        [DispId(1)]
        void CardReceived();

        #endregion
    }
}
