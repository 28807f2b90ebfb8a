Namespace My.Resources
    <Global.System.Diagnostics.DebuggerNonUserCode()>
    <Global.System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")>
    Friend Class clsMiniViewerSettings_lng

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
        End Sub

        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Validation.Design.clsMiniViewerSettings_lng", GetType(clsMiniViewerSettings_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsable(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property Anchoring() As String
            Get
                Return ResourceManager.GetString("Anchoring", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property AnchoringDescription() As String
            Get
                Return ResourceManager.GetString("AnchoringDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldName() As String
            Get
                Return ResourceManager.GetString("FieldName", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property FieldNameDescription() As String
            Get
                Return ResourceManager.GetString("FieldNameDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property KatMisc() As String
            Get
                Return ResourceManager.GetString("KatMisc", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Location() As String
            Get
                Return ResourceManager.GetString("Location", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property LocationDescription() As String
            Get
                Return ResourceManager.GetString("LocationDescription", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property Size() As String
            Get
                Return ResourceManager.GetString("Size", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SizeDescription() As String
            Get
                Return ResourceManager.GetString("SizeDescription", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
