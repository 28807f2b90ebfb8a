/*
 * Declares a dispatch-only COM event interface for project-level notices. These cover saving and
 * loading against an XML node, and the start, per-document progress and end of both training and
 * classifying. They also cover showing and closing the script window, on-demand OCR of one page,
 * page rotation, and requests for read or write passwords. Several calls return answers through
 * ref parameters, such as a cancel flag or a password string.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [Guid("CB69F48B-BB0A-4F98-BC2B-C8900D0F0E50")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _ICscProjectEvents
    {
        [DispId(1)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnSave([MarshalAs(UnmanagedType.Interface)] CscXmlNode pXmlAppNode);
        [DispId(2)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void OnLoad([MarshalAs(UnmanagedType.Interface)] CscXmlNode pXmlAppNode);
        /// <summary>
        /// DocCount and MaxCount arrive with a status message. bCancel is by reference, so the
        /// value a handler leaves in it is what the caller reads afterward.
        /// </summary>
        [DispId(10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void TrainingDocument(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
        [DispId(11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void TrainingStarted();
        [DispId(12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void TrainingDone();
        [DispId(13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ClassifyingDocument(int DocCount, int MaxCount, [MarshalAs(UnmanagedType.BStr)] string StateMsg, ref bool bCancel);
        [DispId(14)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ClassifyingStarted();
        [DispId(15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ClassifyingDone();
        /// <summary>
        /// The hex DispIds continue the decimal run: 0x10 is 16 and 0x13 is 19. With 20, 0x15 (21)
        /// and 0x16 (22), the ids run from 10 to 22 without gaps.
        /// </summary>
        [DispId(0x10)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void DoEvents();
        [DispId(0x11)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ShowScriptWindow();
        [DispId(0x12)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void ScriptWindowClosed();
        [DispId(0x13)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void PerformOCROnDemand([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr);
        /// <summary>
        /// vbRotatedOnDisk is by reference, so the handler's final value returns to the caller
        /// along with the rotation details.
        /// </summary>
        [DispId(20)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void XDocPageRotated(CscAutoRotation RotationBy, [MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum RotationType, ref bool vbRotatedOnDisk);
        /// <summary>
        /// The password string and the cancel flag are both by reference, and the caller reads back
        /// whatever values the handler leaves in them.
        /// </summary>
        [DispId(0x15)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AskForWritePassword([MarshalAs(UnmanagedType.BStr)] ref string strWritePassword, ref bool pvbCancel);
        [DispId(0x16)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        void AskForReadPassword([MarshalAs(UnmanagedType.BStr)] ref string strReadPassword, ref bool pvbCancel);
    }
}
