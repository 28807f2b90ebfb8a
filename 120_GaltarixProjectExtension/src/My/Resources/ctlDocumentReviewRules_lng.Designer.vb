Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class ctlDocumentReviewRules_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Gibt die zwischengespeicherte ResourceManager-Instanz zurück, die von dieser Klasse verwendet wird.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.ProjectExtension.ctlDocumentReviewRules_lng", GetType(ctlDocumentReviewRules_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Überschreibt die CurrentUICulture-Eigenschaft des aktuellen Threads für alle
        '''  Ressourcenzuordnungen, die diese stark typisierte Ressourcenklasse verwenden.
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
        
        Friend Shared ReadOnly Property COL_DefinitionClass() As String
            Get
                Return ResourceManager.GetString("COL_DefinitionClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COL_DocReviewRule() As String
            Get
                Return ResourceManager.GetString("COL_DocReviewRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property COL_SelectedRuleType() As String
            Get
                Return ResourceManager.GetString("COL_SelectedRuleType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DocReviewRulesHeader() As String
            Get
                Return ResourceManager.GetString("DocReviewRulesHeader", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBL_DefaultDocRuleName() As String
            Get
                Return ResourceManager.GetString("LBL_DefaultDocRuleName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBL_DocReviewRules() As String
            Get
                Return ResourceManager.GetString("LBL_DocReviewRules", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBL_DocReviewRulesFor() As String
            Get
                Return ResourceManager.GetString("LBL_DocReviewRulesFor", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property LBL_DocReviewRulesProject() As String
            Get
                Return ResourceManager.GetString("LBL_DocReviewRulesProject", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_ConfirmDeleteRule() As String
            Get
                Return ResourceManager.GetString("MSG_ConfirmDeleteRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_NoRuleSelectedOnDelete() As String
            Get
                Return ResourceManager.GetString("MSG_NoRuleSelectedOnDelete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MSG_OnlyOneRuleAllowed() As String
            Get
                Return ResourceManager.GetString("MSG_OnlyOneRuleAllowed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RULE_EveryDocMustConfClass() As String
            Get
                Return ResourceManager.GetString("RULE_EveryDocMustConfClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RULE_EveryDocMustHaveClass() As String
            Get
                Return ResourceManager.GetString("RULE_EveryDocMustHaveClass", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RULE_EveryDocNpages() As String
            Get
                Return ResourceManager.GetString("RULE_EveryDocNpages", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Activate() As String
            Get
                Return ResourceManager.GetString("TOOL_Activate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_AddDocReviewRule() As String
            Get
                Return ResourceManager.GetString("TOOL_AddDocReviewRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Deactivate() As String
            Get
                Return ResourceManager.GetString("TOOL_Deactivate", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_DeleteDocReviewRule() As String
            Get
                Return ResourceManager.GetString("TOOL_DeleteDocReviewRule", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_Properties() As String
            Get
                Return ResourceManager.GetString("TOOL_Properties", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TOOL_RenameDocReviewRule() As String
            Get
                Return ResourceManager.GetString("TOOL_RenameDocReviewRule", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
