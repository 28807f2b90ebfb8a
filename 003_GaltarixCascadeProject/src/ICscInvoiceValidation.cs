/*
 * Declares the dual COM interface for invoice validation, which extends ICscValidationMethod with
 * three lists: tax values, discount rates and geo IDs, each managed through add, remove, count,
 * get and clear calls. An imported COM interface's vtable holds only the members it declares
 * itself, so the inherited validation methods and the hidden placeholders are redeclared with new
 * to place the tax members in the right slots.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
    [ComImport, Guid("0F347A2E-818E-4D0B-958D-6FEA6FCB97B0"), InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public partial interface ICscInvoiceValidation : ICscValidationMethod
    {
        /// <summary>
        /// Redeclared from the base so that it occupies its vtable slot in this interface; the
        /// error text comes back through the out BSTR.
        /// </summary>
        [DispId(4)]
        new bool ValidateSingleField([In, MarshalAs(UnmanagedType.Interface)] ICscXDocValidationItem pValItem, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [DispId(5)]
        new bool ValidateMultipleFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);
        [DispId(9)]
        new bool ValidateMultipleFolderFields([In, MarshalAs(UnmanagedType.Interface)] CscXDocValidationItems pValItems, [In, MarshalAs(UnmanagedType.Interface)] CscXFolder pXFolder, [MarshalAs(UnmanagedType.BStr)] out string ErrDescription);

        /// <summary>
        /// The hidden methods dummy10 to dummy20 fill the vtable slots between the validation
        /// methods and AddTax, so removing or reordering any of them would shift every later call
        /// onto the wrong native function.
        /// </summary>
        [DispId(10), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy10();
        [DispId(11), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy11();
        [DispId(12), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy12();
        [DispId(13), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy13();
        [DispId(14), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy14();
        [DispId(15), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy15();
        [DispId(16), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy16();
        [DispId(17), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy17();
        [DispId(18), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy18();
        [DispId(19), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy19();
        [DispId(20), TypeLibFunc(TypeLibFuncFlags.FHidden)]
        new void dummy20();

        [DispId(24)]
        void AddTax([In] double TaxValue);
        [DispId(25)]
        void DeleteTax([In] int Index);
        [DispId(26)]
        int GetTaxCount();
        [DispId(27)]
        double GetTax([In] int Index);
        [DispId(28)]
        void ClearAllTaxes();

        [DispId(29)]
        void AddDiscountRate([In] double DiscountRate);
        [DispId(30)]
        void DeleteDiscountRate([In] int Index);
        [DispId(31)]
        int GetDiscountRateCount();
        [DispId(32)]
        double GetDiscountRate([In] int Index);
        [DispId(33)]
        void ClearAllDiscountRate();

        /// <summary>
        /// Geo IDs can be removed by position through RemoveGeoID or by value through
        /// RemoveGeoIDByID, so the int argument means different things in the two calls.
        /// </summary>
        [DispId(38)]
        int GetGeoID([In] int Index);
        [DispId(39)]
        int GetGeoIDCount();
        [DispId(40)]
        void AddGeoID([In] int newVal);
        [DispId(41)]
        void RemoveGeoID([In] int Index);
        [DispId(42)]
        void RemoveGeoIDByID([In] int GeoID);
        [DispId(43)]
        bool GeoIDExists([In] int GeoID);
        [DispId(44)]
        void ClearGeoIDs();
    }
}
