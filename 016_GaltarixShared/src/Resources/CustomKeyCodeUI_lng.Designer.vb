Namespace Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class CustomKeyCodeUI_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Shared.CustomKeyCodeUI_lng", GetType(CustomKeyCodeUI_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property HotkeyBack() As String
            Get
                Return ResourceManager.GetString("HotkeyBack", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyDelete() As String
            Get
                Return ResourceManager.GetString("HotkeyDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyDown() As String
            Get
                Return ResourceManager.GetString("HotkeyDown", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyEnd() As String
            Get
                Return ResourceManager.GetString("HotkeyEnd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyEnter() As String
            Get
                Return ResourceManager.GetString("HotkeyEnter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF1() As String
            Get
                Return ResourceManager.GetString("HotkeyF1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF10() As String
            Get
                Return ResourceManager.GetString("HotkeyF10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF11() As String
            Get
                Return ResourceManager.GetString("HotkeyF11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF12() As String
            Get
                Return ResourceManager.GetString("HotkeyF12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF2() As String
            Get
                Return ResourceManager.GetString("HotkeyF2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF3() As String
            Get
                Return ResourceManager.GetString("HotkeyF3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF4() As String
            Get
                Return ResourceManager.GetString("HotkeyF4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF5() As String
            Get
                Return ResourceManager.GetString("HotkeyF5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF6() As String
            Get
                Return ResourceManager.GetString("HotkeyF6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF7() As String
            Get
                Return ResourceManager.GetString("HotkeyF7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF8() As String
            Get
                Return ResourceManager.GetString("HotkeyF8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyF9() As String
            Get
                Return ResourceManager.GetString("HotkeyF9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyHome() As String
            Get
                Return ResourceManager.GetString("HotkeyHome", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyInsert() As String
            Get
                Return ResourceManager.GetString("HotkeyInsert", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyLeft() As String
            Get
                Return ResourceManager.GetString("HotkeyLeft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyNone() As String
            Get
                Return ResourceManager.GetString("HotkeyNone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyPageDown() As String
            Get
                Return ResourceManager.GetString("HotkeyPageDown", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyPageUp() As String
            Get
                Return ResourceManager.GetString("HotkeyPageUp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyRight() As String
            Get
                Return ResourceManager.GetString("HotkeyRight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeySpace() As String
            Get
                Return ResourceManager.GetString("HotkeySpace", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HotkeyUp() As String
            Get
                Return ResourceManager.GetString("HotkeyUp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MarkDocument() As String
            Get
                Return ResourceManager.GetString("MarkDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuBatch() As String
            Get
                Return ResourceManager.GetString("MenuBatch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuCustom() As String
            Get
                Return ResourceManager.GetString("MenuCustom", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuDocument() As String
            Get
                Return ResourceManager.GetString("MenuDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuEdit() As String
            Get
                Return ResourceManager.GetString("MenuEdit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuPage() As String
            Get
                Return ResourceManager.GetString("MenuPage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuProblem() As String
            Get
                Return ResourceManager.GetString("MenuProblem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MenuView() As String
            Get
                Return ResourceManager.GetString("MenuView", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ScrollToFirst() As String
            Get
                Return ResourceManager.GetString("ScrollToFirst", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ScrollToLast() As String
            Get
                Return ResourceManager.GetString("ScrollToLast", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt0() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt0", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt1() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt2() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt3() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt4() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt5() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt6() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt7() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt8() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAlt9() As String
            Get
                Return ResourceManager.GetString("ShortcutAlt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltBksp() As String
            Get
                Return ResourceManager.GetString("ShortcutAltBksp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltDownArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutAltDownArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltEnd() As String
            Get
                Return ResourceManager.GetString("ShortcutAltEnd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF1() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF10() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF11() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF12() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF2() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF3() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF4() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF5() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF6() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF7() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF8() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltF9() As String
            Get
                Return ResourceManager.GetString("ShortcutAltF9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltHome() As String
            Get
                Return ResourceManager.GetString("ShortcutAltHome", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltLeftArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutAltLeftArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltRightArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutAltRightArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutAltUpArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutAltUpArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl0() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl0", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl1() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl2() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl3() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl4() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl5() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl6() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl7() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl8() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrl9() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrl9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlA() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlAdd() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlAdd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlB() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlC() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlD() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlDel() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlDownArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlDownArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlE() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlEnd() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlEnd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF1() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF10() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF11() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF12() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF2() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF3() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF4() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF5() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF6() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF7() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF8() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlF9() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlF9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlG() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlH() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlHome() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlHome", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlI() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlIns() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlIns", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlJ() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlJ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlK() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlL() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlM() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlN() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlO() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlP() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlQ() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlQ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlR() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlS() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift0() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift0", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift1() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift2() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift3() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift4() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift5() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift6() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift7() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift8() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShift9() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShift9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftA() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftAdd() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftAdd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftB() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftC() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftD() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftE() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftEndArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftEndArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF1() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF10() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF11() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF12() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF2() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF3() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF4() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF5() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF6() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF7() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF8() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftF9() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftF9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftG() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftG", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftH() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftHomeArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftHomeArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftI() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftJ() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftJ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftK() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftL() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftLeftArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftLeftArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftM() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftM", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftN() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftO() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftP() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftQ() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftQ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftR() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftRightArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftRightArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftS() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftSubtract() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftSubtract", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftT() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftU() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftV() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftW() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftW", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftX() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftX", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftY() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlShiftZ() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlShiftZ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlSubstract() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlSubstract", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlT() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlU() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlUpArrow() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlUpArrow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlV() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlV", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlW() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlW", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlX() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlX", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlY() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlY", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutCtrlZ() As String
            Get
                Return ResourceManager.GetString("ShortcutCtrlZ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutNone() As String
            Get
                Return ResourceManager.GetString("ShortcutNone", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftDel() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftDel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF1() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF10() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF11() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF12() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF2() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF3() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF4() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF5() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF6() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF7() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF8() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftF9() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftF9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ShortcutShiftIns() As String
            Get
                Return ResourceManager.GetString("ShortcutShiftIns", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolBatchClose() As String
            Get
                Return ResourceManager.GetString("ToolBatchClose", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolBatchOpen() As String
            Get
                Return ResourceManager.GetString("ToolBatchOpen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolBatchRotate180() As String
            Get
                Return ResourceManager.GetString("ToolBatchRotate180", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolBatchRotateLeft() As String
            Get
                Return ResourceManager.GetString("ToolBatchRotateLeft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolBatchRotateRight() As String
            Get
                Return ResourceManager.GetString("ToolBatchRotateRight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolBatchSort() As String
            Get
                Return ResourceManager.GetString("ToolBatchSort", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolBatchSuspend() As String
            Get
                Return ResourceManager.GetString("ToolBatchSuspend", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolCopyPageToNewDocument() As String
            Get
                Return ResourceManager.GetString("ToolCopyPageToNewDocument", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumenCollapse() As String
            Get
                Return ResourceManager.GetString("ToolDocumenCollapse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumenCollapseAll() As String
            Get
                Return ResourceManager.GetString("ToolDocumenCollapseAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentChangeClass() As String
            Get
                Return ResourceManager.GetString("ToolDocumentChangeClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentConfirmClass() As String
            Get
                Return ResourceManager.GetString("ToolDocumentConfirmClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentCopy() As String
            Get
                Return ResourceManager.GetString("ToolDocumentCopy", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentDelete() As String
            Get
                Return ResourceManager.GetString("ToolDocumentDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentExpand() As String
            Get
                Return ResourceManager.GetString("ToolDocumentExpand", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentExpandAll() As String
            Get
                Return ResourceManager.GetString("ToolDocumentExpandAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentExpandCollapse() As String
            Get
                Return ResourceManager.GetString("ToolDocumentExpandCollapse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentFirst() As String
            Get
                Return ResourceManager.GetString("ToolDocumentFirst", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentLast() As String
            Get
                Return ResourceManager.GetString("ToolDocumentLast", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentMergeSelectedDocuments() As String
            Get
                Return ResourceManager.GetString("ToolDocumentMergeSelectedDocuments", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentMergeToPrevious() As String
            Get
                Return ResourceManager.GetString("ToolDocumentMergeToPrevious", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentMoveDown() As String
            Get
                Return ResourceManager.GetString("ToolDocumentMoveDown", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentMoveToBeginning() As String
            Get
                Return ResourceManager.GetString("ToolDocumentMoveToBeginning", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentMoveToEnd() As String
            Get
                Return ResourceManager.GetString("ToolDocumentMoveToEnd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentMoveUp() As String
            Get
                Return ResourceManager.GetString("ToolDocumentMoveUp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentNext() As String
            Get
                Return ResourceManager.GetString("ToolDocumentNext", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentNextProblem() As String
            Get
                Return ResourceManager.GetString("ToolDocumentNextProblem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentPaste() As String
            Get
                Return ResourceManager.GetString("ToolDocumentPaste", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentPrevious() As String
            Get
                Return ResourceManager.GetString("ToolDocumentPrevious", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentPreviousProblem() As String
            Get
                Return ResourceManager.GetString("ToolDocumentPreviousProblem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentReject() As String
            Get
                Return ResourceManager.GetString("ToolDocumentReject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentRotate180() As String
            Get
                Return ResourceManager.GetString("ToolDocumentRotate180", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentRotateLeft() As String
            Get
                Return ResourceManager.GetString("ToolDocumentRotateLeft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentRotateRight() As String
            Get
                Return ResourceManager.GetString("ToolDocumentRotateRight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentSplit() As String
            Get
                Return ResourceManager.GetString("ToolDocumentSplit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolDocumentUnreject() As String
            Get
                Return ResourceManager.GetString("ToolDocumentUnreject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageCopy() As String
            Get
                Return ResourceManager.GetString("ToolPageCopy", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageDelete() As String
            Get
                Return ResourceManager.GetString("ToolPageDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageFirst() As String
            Get
                Return ResourceManager.GetString("ToolPageFirst", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageLast() As String
            Get
                Return ResourceManager.GetString("ToolPageLast", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageMoveLeft() As String
            Get
                Return ResourceManager.GetString("ToolPageMoveLeft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageMoveRight() As String
            Get
                Return ResourceManager.GetString("ToolPageMoveRight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageMoveToBeginning() As String
            Get
                Return ResourceManager.GetString("ToolPageMoveToBeginning", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageMoveToEnd() As String
            Get
                Return ResourceManager.GetString("ToolPageMoveToEnd", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageNext() As String
            Get
                Return ResourceManager.GetString("ToolPageNext", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPagePaste() As String
            Get
                Return ResourceManager.GetString("ToolPagePaste", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPagePrevious() As String
            Get
                Return ResourceManager.GetString("ToolPagePrevious", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageRotate180() As String
            Get
                Return ResourceManager.GetString("ToolPageRotate180", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageRotateLeft() As String
            Get
                Return ResourceManager.GetString("ToolPageRotateLeft", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPageRotateRight() As String
            Get
                Return ResourceManager.GetString("ToolPageRotateRight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolPaste() As String
            Get
                Return ResourceManager.GetString("ToolPaste", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolProblemOverrideProblem() As String
            Get
                Return ResourceManager.GetString("ToolProblemOverrideProblem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolProblemRestoreProblem() As String
            Get
                Return ResourceManager.GetString("ToolProblemRestoreProblem", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolViewAddStickyNote() As String
            Get
                Return ResourceManager.GetString("ToolViewAddStickyNote", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolViewBestFit() As String
            Get
                Return ResourceManager.GetString("ToolViewBestFit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolViewDisplayColorImage() As String
            Get
                Return ResourceManager.GetString("ToolViewDisplayColorImage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolViewDisplayStickyNotes() As String
            Get
                Return ResourceManager.GetString("ToolViewDisplayStickyNotes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolViewEnableMarkMode() As String
            Get
                Return ResourceManager.GetString("ToolViewEnableMarkMode", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolViewZoomIn() As String
            Get
                Return ResourceManager.GetString("ToolViewZoomIn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolViewZoomOut() As String
            Get
                Return ResourceManager.GetString("ToolViewZoomOut", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
