Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class DefaultRejectionNotes_lng
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Capture.Mailroom.Common.DefaultRejectionNotes_lng", GetType(DefaultRejectionNotes_lng).Assembly)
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
        
        Friend Shared ReadOnly Property DocReview_DefNote1() As String
            Get
                Return ResourceManager.GetString("DocReview_DefNote1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocReview_DefNote2() As String
            Get
                Return ResourceManager.GetString("DocReview_DefNote2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocReview_DefNote3() As String
            Get
                Return ResourceManager.GetString("DocReview_DefNote3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocReview_DefNote4() As String
            Get
                Return ResourceManager.GetString("DocReview_DefNote4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocReview_DefNote5() As String
            Get
                Return ResourceManager.GetString("DocReview_DefNote5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Validation_DefNote1() As String
            Get
                Return ResourceManager.GetString("Validation_DefNote1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Validation_DefNote2() As String
            Get
                Return ResourceManager.GetString("Validation_DefNote2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Validation_DefNote3() As String
            Get
                Return ResourceManager.GetString("Validation_DefNote3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Validation_DefNote4() As String
            Get
                Return ResourceManager.GetString("Validation_DefNote4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Validation_DefNote5() As String
            Get
                Return ResourceManager.GetString("Validation_DefNote5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Verification_DefNote1() As String
            Get
                Return ResourceManager.GetString("Verification_DefNote1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Verification_DefNote2() As String
            Get
                Return ResourceManager.GetString("Verification_DefNote2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Verification_DefNote3() As String
            Get
                Return ResourceManager.GetString("Verification_DefNote3", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
