Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class modExtrTrainSet_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''   Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.modExtrTrainSet_lng", GetType(modExtrTrainSet_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''   Overrides the current thread's CurrentUICulture property for all
        '''   resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Could not create folder {0}.
        '''</summary>
        Friend Shared ReadOnly Property Could_not_create_folder__0_() As String
            Get
                Return ResourceManager.GetString("Could not create folder {0}", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Could not delete file.
        '''</summary>
        Friend Shared ReadOnly Property Could_not_delete_file() As String
            Get
                Return ResourceManager.GetString("Could not delete file", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Invoice.
        '''</summary>
        Friend Shared ReadOnly Property Invoice() As String
            Get
                Return ResourceManager.GetString("Invoice", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Is activated.
        '''</summary>
        Friend Shared ReadOnly Property IsActivated() As String
            Get
                Return ResourceManager.GetString("IsActivated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Needs activation.
        '''</summary>
        Friend Shared ReadOnly Property Needs_activation() As String
            Get
                Return ResourceManager.GetString("Needs activation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to No protection.
        '''</summary>
        Friend Shared ReadOnly Property NoProtection() As String
            Get
                Return ResourceManager.GetString("NoProtection", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Standard amount location training.
        '''</summary>
        Friend Shared ReadOnly Property StdAmountLoc() As String
            Get
                Return ResourceManager.GetString("StdAmountLoc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Standard invoice location training.
        '''</summary>
        Friend Shared ReadOnly Property StdInvoiceLoc() As String
            Get
                Return ResourceManager.GetString("StdInvoiceLoc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''   Looks up a localized string similar to Standard order date calibration training.
        '''</summary>
        Friend Shared ReadOnly Property StdOrderDate() As String
            Get
                Return ResourceManager.GetString("StdOrderDate", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
