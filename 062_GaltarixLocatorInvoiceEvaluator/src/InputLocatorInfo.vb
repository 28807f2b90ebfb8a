' Holds a locator's name and three capability flags, fixed at construction and exposed read-only,
' and derives from the generic and specific flags whether the locator can be trained.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Galtarix.Cascade.InvoiceEvaluator
Imports Galtarix.Cascade.Project
Imports Galtarix.Transformation.DocumentSet
Imports Galtarix.Locator
Imports Galtarix.Shared

Public Class InputLocatorInfo
    Private ReadOnly _locatorName As String
    Private ReadOnly _supportsGeneric As Boolean
    Private ReadOnly _supportsSpecific As Boolean
    Private ReadOnly _supportsRulesBased As Boolean

    ''' <summary>
    ''' Flags are positional in the order generic, specific, rules-based, so swapped arguments
    ''' compile silently; no value is checked, and the name is stored as given.
    ''' </summary>
    Public Sub New(ByVal locatorName As String, supportsGeneric As Boolean, supportsSpecific As Boolean, supportsRulesBased As Boolean)
        _locatorName = locatorName
        _supportsGeneric = supportsGeneric
        _supportsSpecific = supportsSpecific
        _supportsRulesBased = supportsRulesBased
    End Sub

    Public ReadOnly Property LocatorName As String
        Get
            Return _locatorName
        End Get
    End Property

    Public ReadOnly Property SupportGeneric As Boolean
        Get
            Return _supportsGeneric
        End Get
    End Property

    Public ReadOnly Property SupportSpecific As Boolean
        Get
            Return _supportsSpecific
        End Get
    End Property

    Public ReadOnly Property SupportRulesBased As Boolean
        Get
            Return _supportsRulesBased
        End Get
    End Property

    ''' <summary>
    ''' Only generic and specific locators are trainable
    ''' </summary>
    Public ReadOnly Property IsTrainable As Boolean
        Get
            ' The rules-based flag plays no part here: flags (False, False, True) give False,
            ' while (False, True, True) give True.
            Return SupportGeneric OrElse SupportSpecific
        End Get
    End Property
End Class
