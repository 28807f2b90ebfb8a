/*
 * Declares managed wrappers for six COM classes so that .NET code can create them with new and
 * call them like ordinary objects; each class is marked ComImport with a CLSID in GuidAttribute,
 * so the runtime activates the registered COM object, and every extern InternalCall method has no
 * managed body and is forwarded to the component. Two registry classes hand out page and zone
 * recognition profile interfaces by index or class name, and the two recognizer classes take those
 * profile interfaces with a document or an image. A collection class holds IMpsRecogProfile items
 * addressed by index, ID, name or GUID, and a text finder works on images and recognized
 * characters. Strings cross as BSTR, object references as COM interface pointers, and the zone
 * batch arrays as SAFEARRAYs.
 */
namespace Galtarix.Memphis.Forms {
    using System;
    using System.Runtime.InteropServices;
    
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("06F1822D-F40F-413D-BD8B-38C8CEC1CF61")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class MpsPageRecogProfileRegistryClass : IMpsPageRecogProfileRegistry, MpsPageRecogProfileRegistry {
        
        /// <summary>
        /// ClassInterfaceType.None means no class interface is generated, so callers reach these
        /// members only through the implemented interfaces, and TypeLibType 2 is the FCanCreate
        /// flag that lets the coclass be instantiated. SpecialName and the get_ prefix make this
        /// method the getter of an indexed property; the BSTR result is converted to a managed
        /// string, and DispId 3 is the identifier late-bound IDispatch callers use.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_Displayname([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Same indexed getter pattern as get_Displayname at DispId 4, taking an Index of the same
        /// type; the component alone decides the valid range of Index and what happens outside it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_Description([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// ClassName is marshaled In-only as a BSTR, and the COM boolean result arrives as a
        /// managed bool; the same ClassName string is what get_ItemIndex and
        /// CreatePageRecogProfileByClassname accept.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern bool ItemExists([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);
        
        /// <summary>
        /// Indexed getter that turns a ClassName string into an int, matching the int type of the
        /// Index parameters used by the other members of this class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern int get_ItemIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);
        
        /// <summary>
        /// Takes no arguments and returns nothing; the wrapper itself holds no fields, so whatever
        /// it changes lives inside the COM object and later calls on this instance see it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern void Refresh();
        
        /// <summary>
        /// The return is marshaled as UnmanagedType.Interface, so the caller gets a runtime
        /// callable wrapper typed as IMpsPageRecogProfile, the same profile type that
        /// MpsPageRecognizingClass.Recognize and Recognize2 accept.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IMpsPageRecogProfile CreatePageRecogProfileByIndex([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Name-based counterpart of CreatePageRecogProfileByIndex with identical return
        /// marshaling; ClassName goes in as a BSTR.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IMpsPageRecogProfile CreatePageRecogProfileByClassname([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);
        
        /// <summary>
        /// No arguments and no result at DispId 10; like Refresh, any effect stays within the COM
        /// object behind this wrapper.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern void InitPageRecogProfileList();
    }
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("Galtarix.Memphis.Forms._IMpsPageRecognizingEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("D40A5DB7-CBD9-46B7-B43A-067F1E6D32F6")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class MpsPageRecognizingClass : IMpsPageRecognizing, MpsPageRecognizing, _IMpsPageRecognizingEvents_Event {
        
        /// <summary>
        /// ComSourceInterfaces names _IMpsPageRecognizingEvents in a string whose entries are
        /// separated and ended by null characters, and the class implements
        /// _IMpsPageRecognizingEvents_Event, so managed handlers added through that event interface
        /// are hooked to the COM object's connection point. Init itself takes no arguments.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Init();
        
        /// <summary>
        /// Counterpart name to Init at DispId 2; it takes nothing and returns nothing, and the
        /// shown wrapper enforces no call order between Init, the recognize calls and Deinit.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Deinit();
        
        /// <summary>
        /// The document, the page profile and PageNr are all marked In, and the method returns void
        /// with no out parameters, so any output can surface only through the objects passed in or
        /// through the event interface.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Recognize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscXDocument pCscXDoc, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile, [System.Runtime.InteropServices.InAttribute()] int PageNr);
        
        /// <summary>
        /// Three BSTR strings and an int go to the component In-only; with a void return, a failure
        /// HRESULT from the component is raised on the managed side as an exception rather than
        /// returned as a value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void ActivateLicense([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.InAttribute()] int CheckSum);
        
        /// <summary>
        /// Takes the three arguments of Recognize plus a bool and a MpsParagraphDetectionParams
        /// interface; in COM interop the bool is marshaled by default as VARIANT_BOOL, and the
        /// extra interface is passed as a pointer, not copied into managed memory.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern void Recognize2([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscXDocument pCscXDoc, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] IMpsPageRecogProfile pMpsProfile, [System.Runtime.InteropServices.InAttribute()] int PageNr, [System.Runtime.InteropServices.InAttribute()] bool handleSporadicErrorAsEmptyPage, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MpsParagraphDetectionParams pMpsParagraphDetectionParams);
    }
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("B37BD6FC-6141-450D-B839-184B3571F8C5")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class MpsRecogProfilesClass : IMpsRecogProfiles, MpsRecogProfiles {
        
        /// <summary>
        /// Stream is a plain 32-bit int rather than an IStream interface, so the value reaches the
        /// component unchanged and its meaning is set there; Load takes the same kind of value.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Save([System.Runtime.InteropServices.InAttribute()] int Stream);
        
        /// <summary>
        /// Mirror of Save with the same int Stream parameter at DispId 2; nothing in the wrapper
        /// checks that the value came from a matching Save.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Load([System.Runtime.InteropServices.InAttribute()] int Stream);
        
        /// <summary>
        /// Clear takes no arguments at DispId 3 and is distinct from MpsTextFinderClass.Clear,
        /// which belongs to a separate COM class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Three parallel keys address items here: an int ID, a string Name and a string GUID, and
        /// separately an int Index used by Remove and Rename; ID and Index are different parameters
        /// and are not interchangeable in the signatures.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern bool ItemExistsById([System.Runtime.InteropServices.InAttribute()] int ID);
        
        /// <summary>
        /// Name is marshaled as a BSTR and the COM boolean comes back as a managed bool, in the
        /// same way as ItemExistsById and ItemExistsByGuid.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern bool ItemExistsByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Indexed property getter returning the IMpsRecogProfile for an ID as a COM interface
        /// wrapper; what it returns for an unknown ID is up to the component, and ItemExistsById
        /// can be queried with the same int first.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile get_ItemById([System.Runtime.InteropServices.InAttribute()] int ID);
        
        /// <summary>
        /// Same as get_ItemById but keyed by a BSTR Name, pairing with ItemExistsByName and
        /// RemoveByName, which take the same string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile get_ItemByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Item is passed In as an interface pointer, so the collection receives a reference to the
        /// caller's IMpsRecogProfile object rather than a marshaled copy.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        public virtual extern void Append([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] IMpsRecogProfile Item);
        
        /// <summary>
        /// Removal by position uses the Index parameter, unlike RemoveById and RemoveByName, which
        /// use the ID and Name keys.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        public virtual extern void Remove([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Removes by the int ID key, the same key checked by ItemExistsById and read by
        /// get_ItemById.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern void RemoveById([System.Runtime.InteropServices.InAttribute()] int ID);
        
        /// <summary>
        /// Removes by the BSTR Name key used by ItemExistsByName and get_ItemByName.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        public virtual extern void RemoveByName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// Takes a positional Index and a new Name, both In-only; the shown code does not check the
        /// name against the others, and GetUniqueName is the member whose signature deals with
        /// names.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        public virtual extern void Rename([System.Runtime.InteropServices.InAttribute()] int Index, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Name);
        
        /// <summary>
        /// pName carries both In and Out and is passed by ref, so the caller's string is sent as a
        /// BSTR and the component's BSTR is written back into the same variable when the call
        /// returns.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        public virtual extern void GetUniqueName([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.OutAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] ref string pName);
        
        /// <summary>
        /// FileName goes as a BSTR and ProfileId as an int, so export selects one profile by its ID
        /// key, not by Index or Name.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        public virtual extern void Export([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName, [System.Runtime.InteropServices.InAttribute()] int ProfileId);
        
        /// <summary>
        /// Takes only a FileName and returns an int, which by its position parallels the ProfileId
        /// that Export takes.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        public virtual extern int Import([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string FileName);
        
        /// <summary>
        /// bIncrease is marshaled as a COM boolean; the int result and whether the stored counter
        /// moves depend on this flag inside the component, and SetNextId writes the same counter
        /// directly.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        public virtual extern int GetNextId([System.Runtime.InteropServices.InAttribute()] bool bIncrease);
        
        /// <summary>
        /// Writes the value that GetNextId reads; NewVal reaches the component as a plain int, and
        /// the shown wrapper applies no range check.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        public virtual extern void SetNextId([System.Runtime.InteropServices.InAttribute()] int NewVal);
        
        /// <summary>
        /// GUID is a BSTR string, not System.Guid, so the caller controls its text format and the
        /// component does the comparison.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        public virtual extern bool ItemExistsByGuid([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string GUID);
        
        /// <summary>
        /// Indexed property getter by GUID string, returning an IMpsRecogProfile interface wrapper
        /// in the same way as get_ItemById and get_ItemByName.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IMpsRecogProfile get_ItemByGuid([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string GUID);
        
        /// <summary>
        /// FHidden keeps Clone out of type-library browsers, and DispId 997 sits well above the
        /// regular range; the result is typed as the MpsRecogProfiles interface, not as this class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(997)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        public virtual extern MpsRecogProfiles Clone();
        
        /// <summary>
        /// Hidden like Clone at DispId 998; pOther is passed In as an MpsRecogProfiles interface
        /// pointer, so any object implementing that interface can be supplied.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        [System.Runtime.InteropServices.DispIdAttribute(998)]
        public virtual extern void Copy([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] MpsRecogProfiles pOther);
        
        /// <summary>
        /// Takes an int ID and returns a BSTR; SetFallBackGuid stores the string that this method
        /// returns for the same ID.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string GetFallBackGuid([System.Runtime.InteropServices.InAttribute()] int ID);
        
        /// <summary>
        /// Pairs with GetFallBackGuid: ID selects the entry and pProfieGuid, under that spelling,
        /// is the BSTR stored for it.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        public virtual extern void SetFallBackGuid([System.Runtime.InteropServices.InAttribute()] int ID, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string pProfieGuid);
    }
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("64F4E412-D6B2-438B-8FCC-5E875591D9E5")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class MpsTextFinderClass : IMpsTextFinder, MpsTextFinder {
        
        /// <summary>
        /// First member of MpsTextFinderClass, a separate coclass with its own CLSID; Clear here
        /// affects only this text finder object, not a profile collection.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Clear();
        
        /// <summary>
        /// Index has no InAttribute, but a by-value int is marshaled in anyway; the
        /// MpsTextTemplateMatch result comes back as a COM interface wrapper.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern MpsTextTemplateMatch GetTemplateMatch(int Index);
        
        /// <summary>
        /// All ints are by value: Left, Top, Width and Height give one rectangle on pImage, the
        /// Match group gives a second, and the Offset pairs are separate values; with a zone
        /// profile and Text as a BSTR, the component returns only a bool.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern bool Match([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscImage pImage, int Left, int Top, int Width, int Height, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] IMpsZoneRecogProfile pZoneProfile, int MatchLeft, int MatchTop, int MatchWidth, int MatchHeight, int MatchOffsetX, int MatchOffsetY, int OffsetX, int OffsetY);
        
        /// <summary>
        /// Works on already recognized characters rather than on an image: pRecognitionChars and
        /// two BSTR strings go in, and a single bool comes back.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern bool MatchText([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscXDocChars pRecognitionChars, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string recognitionText, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string SearchText);
        
        /// <summary>
        /// Takes a character collection and a rectangle as four by-value ints and returns a BSTR;
        /// unlike Match, no image is passed, so the result is drawn from pXDocChars.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string TextFromRectangle([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscXDocChars pXDocChars, int Left, int Top, int Width, int Height);
    }
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("F05FEA98-106C-46FA-8EF6-59C245F0A55C")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class MpsZoneRecogProfileRegistryClass : IMpsZoneRecogProfileRegistry, MpsZoneRecogProfileRegistry {
        
        /// <summary>
        /// Zone-side counterpart of the page registry with the same indexed getter pattern; DispId
        /// numbering here is shifted by one from the page registry after get_Description because
        /// get_Subtype takes DispId 5.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_Displayname([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Indexed getter for the description of the entry at Index, returned as a BSTR converted
        /// to a managed string.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string get_Description([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Returns the MpsRecogSubtype enum, which interop marshals as its underlying integer; it
        /// lets a caller tell zone entries apart by subtype before creating a profile.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern MpsRecogSubtype get_Subtype([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Takes the ClassName BSTR also accepted by get_ItemIndex and
        /// CreateZoneRecogProfileByClassname in this class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern bool ItemExists([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);
        
        /// <summary>
        /// Indexed getter that maps a ClassName to an int of the same type as the Index parameters
        /// used by the other members of this class.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialNameAttribute()]
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern int get_ItemIndex([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);
        
        /// <summary>
        /// No arguments and no result; any state it updates is held by the COM object behind this
        /// wrapper.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        public virtual extern void Refresh();
        
        /// <summary>
        /// Returns an IMpsZoneRecogProfile interface wrapper, the profile type taken by
        /// MpsZoneRecognizingClass.Recognize, Recognize2 and MpsTextFinderClass.Match.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IMpsZoneRecogProfile CreateZoneRecogProfileByIndex([System.Runtime.InteropServices.InAttribute()] int Index);
        
        /// <summary>
        /// Name-based counterpart of CreateZoneRecogProfileByIndex with identical return
        /// marshaling.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)]
        public virtual extern IMpsZoneRecogProfile CreateZoneRecogProfileByClassname([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ClassName);
        
        /// <summary>
        /// No arguments and no result at DispId 11; the same pattern as InitPageRecogProfileList on
        /// the page registry.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        public virtual extern void InitZoneRecogProfileList();
    }
    
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    [System.Runtime.InteropServices.ComSourceInterfacesAttribute("Galtarix.Memphis.Forms._IMpsZoneRecognizingEvents\0\0")]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(2)))]
    [System.Runtime.InteropServices.GuidAttribute("0C5A48D9-41FF-4CB0-AB3A-E7DF5631C02C")]
    [System.Runtime.InteropServices.ComImportAttribute()]
    public partial class MpsZoneRecognizingClass : IMpsZoneRecognizing, MpsZoneRecognizing, _IMpsZoneRecognizingEvents_Event {
        
        /// <summary>
        /// This class names _IMpsZoneRecognizingEvents in ComSourceInterfaces and implements
        /// _IMpsZoneRecognizingEvents_Event, so managed event handlers connect to the COM object's
        /// events in the same way as on MpsPageRecognizingClass.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern void Init();
        
        /// <summary>
        /// Counterpart name to Init; nothing in the wrapper tracks whether Init was called or
        /// enforces an order.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern void Deinit();
        
        /// <summary>
        /// Recognizes one rectangle given as four by-value ints on pImage; pResultText comes back
        /// through an out BSTR and pResultConf through an out double, while pCscChars is passed In
        /// as an interface the component can work on.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void Recognize([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscImage pImage, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [System.Runtime.InteropServices.InAttribute()] int Left, [System.Runtime.InteropServices.InAttribute()] int Top, [System.Runtime.InteropServices.InAttribute()] int Width, [System.Runtime.InteropServices.InAttribute()] int Height, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] out string pResultText, out double pResultConf, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscXDocChars pCscChars);
        
        /// <summary>
        /// Batch form: Count and four int SAFEARRAYs of VT_I4 describe the rectangles, so for Count
        /// 3 each of pLefts, pTops, pWidths and pHeights is expected to hold three entries; results
        /// return as a VT_BSTR array of texts and a VT_R8 array of confidences.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual extern void Recognize2([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] ICscImage pImage, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.Interface)] IMpsZoneRecogProfile pMpsProfile, [System.Runtime.InteropServices.InAttribute()] int Count, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_I4)] ref int[] pLefts, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_I4)] ref int[] pTops, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_I4)] ref int[] pWidths, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_I4)] ref int[] pHeights, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] out string[] pResultTexts, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_R8)] out double[] pResultConfs);
        
        /// <summary>
        /// Same four In parameters as the page recognizer's ActivateLicense, three BSTR strings and
        /// an int, sent to this separate COM class; a failure HRESULT is raised on the managed side
        /// as an exception.
        /// </summary>
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern void ActivateLicense([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string CompanyName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string DeveloperName, [System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ExpirationDate, [System.Runtime.InteropServices.InAttribute()] int CheckSum);
    }
}
