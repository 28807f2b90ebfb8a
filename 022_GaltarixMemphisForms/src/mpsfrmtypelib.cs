/*
 * Declares COM interfaces through which managed code calls forms components exposed by a type
 * library, so the runtime builds wrappers rather than managed implementations. One interface saves
 * and loads a form definition. One holds a list of preprocessing method objects and runs them over
 * an image, either whole or limited to rectangles. One names and creates preprocessing methods.
 * One moves settings to and from an auto-registration object. Each interface is dual, so it can be
 * called early-bound through its vtable or late-bound through IDispatch using the DispId values.
 */
namespace Galtarix.Memphis.Forms {
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("C53542E0-A598-4FE4-B762-181E2D8D236F")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)]
    public partial interface IMpsFormDef {
        
        /// <summary>
        /// Because the interface is dual, early-bound calls go through vtable slots taken from
        /// declaration order, while late-bound calls use this DispId. Reordering members or
        /// changing a DispId breaks callers built against the registered type library.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        void Save();
        
        /// <summary>
        /// The file name crosses as a BSTR and is in-only, so the callee cannot send a changed
        /// string back. No PreserveSig is applied, so a failing HRESULT reaches the caller as an
        /// exception rather than a return code.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        void Load([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
    }
    
    /// <summary>
    /// Keeps a list of preprocessing method objects that a caller edits with add, count, get,
    /// delete and clear. The Preprocess calls then run that list over an image together with a
    /// match result.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("D5838349-1808-47B6-B3B3-D429DE6439CC")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)]
    public interface IMpsFormPreprocessing {
        
        /// <summary>
        /// Only an interface pointer is passed, so the object is shared with the component rather
        /// than copied.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        void AddPrepMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.Forms.IMpsFormPreprocessingMethod pPrepMethod);
        
        /// <summary>
        /// The count is the HRESULT's out value, turned into the return value by the runtime's
        /// default signature translation.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int GetPrepMethodCount();
        
        /// <summary>
        /// A new runtime-callable wrapper or a cached one comes back for the returned pointer.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Memphis.Forms.IMpsFormPreprocessingMethod GetPrepMethod(int PrepMethodIndex);
        
        /// <summary>
        /// The parameter name differs from GetPrepMethod's, but both take an int position in the
        /// same list.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        void DeletePrepMethod([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        void Clear();
        
        /// <summary>
        /// Returns an ICscImage rather than changing pOrigImage in place through this signature.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.Image.ICscImage Preprocess([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.Image.ICscImage pOrigImage, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.Forms.ICscMatchResult pMatchResult);
        
        /// <summary>
        /// Adds a rectangle as four ints after the image and match result, in the order Left, Top,
        /// Width, Height.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.Image.ICscImage PreprocessZone([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.Image.ICscImage pOrigImage, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.Forms.ICscMatchResult pMatchResult, [System.Runtime.InteropServices.InAttribute()] int Left, [System.Runtime.InteropServices.InAttribute()] int Top, [System.Runtime.InteropServices.InAttribute()] int Width, [System.Runtime.InteropServices.InAttribute()] int Height);
        
        /// <summary>
        /// Takes two rectangles of four ints each, the second set suffixed with R, after the same
        /// image and match result. Swapping argument order compiles silently, since all ten are
        /// ints.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Cascade.Image.ICscImage PreprocessZone2([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.Image.ICscImage pOrigImage, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Memphis.Forms.ICscMatchResult pMatchResult, [System.Runtime.InteropServices.InAttribute()] int Left, [System.Runtime.InteropServices.InAttribute()] int Top, [System.Runtime.InteropServices.InAttribute()] int Width, [System.Runtime.InteropServices.InAttribute()] int Height, [System.Runtime.InteropServices.InAttribute()] int LeftR, [System.Runtime.InteropServices.InAttribute()] int TopR, [System.Runtime.InteropServices.InAttribute()] int WidthR, [System.Runtime.InteropServices.InAttribute()] int HeightR);
    }
    
    /// <summary>
    /// Catalogs the available preprocessing methods. Display name and description are read by int
    /// index, while creation, existence and index lookup take a string name.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("3576A2AB-E385-4476-A194-9926A0A92836")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)]
    public interface IMpsFormPreprocessingMethodRegistry {
        
        /// <summary>
        /// Declared as a method named like a property getter, so C# callers must call it with an
        /// index argument.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_Displayname([System.Runtime.InteropServices.InAttribute()] int Index);
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_Description([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Creates a method object from a name. Its result has the same interface type that
        /// AddPrepMethod accepts, so it can go straight into a preprocessing list.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        Galtarix.Memphis.Forms.IMpsFormPreprocessingMethod CreatePrepMethod([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// The bool has no MarshalAs, so default COM interop marshaling for booleans applies.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        bool ItemExists([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Maps a name to the int index that get_Displayname and get_Description accept.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        int get_ItemIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        void Refresh();
    }
    
    /// <summary>
    /// Moves form registration settings between this object and an ICscAutoRegistration from
    /// another namespace.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((System.Int16)(4288)))]
    [System.Runtime.InteropServices.GuidAttribute("94D439F2-5D66-4C15-B2AA-06BD4931FC9B")]
    [System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)]
    public interface IMpsFormRegistration {
        
        /// <summary>
        /// Reads from the passed auto-registration into this object, going by the method name and
        /// the in-only parameter.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        void InitializeFromAutoRegistration([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.Forms.ICscAutoRegistration pAutoRegistration);
        
        /// <summary>
        /// Has the same signature as the method above under a different DispId, so the two can be
        /// swapped with no compile error.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        void InitializeToAutoRegistration([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] Galtarix.Cascade.Forms.ICscAutoRegistration pAutoRegistration);
    }
}
