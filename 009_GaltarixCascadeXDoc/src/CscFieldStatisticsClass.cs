/*
 * Exposes a creatable COM store of per-field statistics keyed by field name. For each field it can
 * set and read keystrokes, a time span, full key mode, four character counts and a user-changed
 * flag, and table cells carry their own user-changed flag. Entries are fetched by name or by
 * index, removed one at a time with Delete, or removed all at once with Clear. Each setter and
 * getter is a separate extern call into the COM object.
 */
namespace Galtarix.Cascade.XDoc {
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

[ComImport, TypeLibType(TypeLibTypeFlags.FCanCreate), ClassInterface(ClassInterfaceType.None), Guid("95876105-F811-4CA5-803C-995E872AD21C")]
public partial class CscFieldStatisticsClass : ICscFieldStatistics, CscFieldStatistics
{
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(3)]
    public virtual extern void Delete([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    /// <summary>
    /// SpecialName marks the get_ prefix as an accessor-style name. The result is a COM interface
    /// pointer wrapped for managed use.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(5)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscFieldStatistic get_ItemByName([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    /// <summary>
    /// This is the same lookup as get_ItemByName, but it takes an int position instead of a field
    /// name.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [SpecialName]
    [DispId(6)]
    [return: MarshalAs(UnmanagedType.Interface)]
    public virtual extern CscFieldStatistic get_ItemByIndex([In] int Index);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(7)]
    public virtual extern void Clear();
    /// <summary>
    /// The setters pass the field name as a BSTR and the value inbound, and return nothing.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(8)]
    public virtual extern void SetKeystrokes([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int Keystrokes);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(9)]
    public virtual extern void SetTimeSpan([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int TimeSpan);
    /// <summary>
    /// The getters take only the field name and return the value as the call's result.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(10)]
    public virtual extern int GetKeystrokes([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(11)]
    public virtual extern int GetTimeSpan([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(12)]
    public virtual extern void SetFullKeyMode([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] bool FullKeyMode);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(13)]
    public virtual extern bool GetFullKeyMode([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    /// <summary>
    /// The four character-count pairs split the counts into correct or incorrect and confident or
    /// unconfident, and each pair has its own pair of DispIds.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(14)]
    public virtual extern void SetCorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int CorrectConfidentChars);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(15)]
    public virtual extern int GetCorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x10)]
    public virtual extern void SetCorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int CorrectUnconfidentChars);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x11)]
    public virtual extern int GetCorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x12)]
    public virtual extern void SetIncorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int IncorrectConfidentChars);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x13)]
    public virtual extern int GetIncorrectConfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    /// <summary>
    /// DispId 20 is 0x14, so together with the hex ids around it the setters and getters run
    /// consecutively from 0x12 to 0x19.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(20)]
    public virtual extern void SetIncorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] int IncorrectUnconfidentChars);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x15)]
    public virtual extern int GetIncorrectUnconfidentChars([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x16)]
    public virtual extern void SetUserChanged([In, MarshalAs(UnmanagedType.BStr)] string FieldName, [In] bool newVal);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x17)]
    public virtual extern bool GetUserChanged([In, MarshalAs(UnmanagedType.BStr)] string FieldName);
    /// <summary>
    /// The cell variants are keyed on a table cell interface instead of a field name.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x18)]
    public virtual extern void SetCellUserChanged([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell XDocTableCell, [In] bool newVal);
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(0x19)]
    public virtual extern bool GetCellUserChanged([In, MarshalAs(UnmanagedType.Interface)] CscXDocTableCell XDocTableCell);
}
}
