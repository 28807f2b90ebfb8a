' Exposes one validation form tab in a property grid, keeping the on-screen UltraTab and the
' stored CscValidationTab in step. Init must be called before any property is read, because it
' supplies both objects, the tab's text localizations and the resource manager for the localized
' property labels. Setting Text writes the new text to both the visible tab and the stored tab.
Imports System.ComponentModel
Imports Galtarix.Shared
Imports Galtarix.Cascade.Project
Imports Infragistics.Win.UltraWinTabControl

Public Class clsTabSettings
  Inherits GlobalizedObject
  Private _ultraTab As UltraTab
  Private _cscValidationTab As CscValidationTab
  Private _cscLocalizationsForText As CscLocalizations

  ''' <summary>
  ''' Returns the localizations taken from the validation tab during Init.
  ''' </summary>
  Friend ReadOnly Property TextLocalizations() As CscLocalizations
    Get
      Return _cscLocalizationsForText
    End Get
  End Property

  Public Sub Init(ByVal oTabPage As UltraTab, _
                  ByVal oValTab As CscValidationTab)
    _ultraTab = oTabPage
    _cscValidationTab = oValTab
    _cscLocalizationsForText = oValTab.TextLocalizations
    SetResourceManager(My.Resources.clsTabSettings_lng.ResourceManager)
  End Sub

  <GlobalizedProperty("Text", _
                      Cat:="KatMisc", _
                      Description:="TextDescription"), _
  Editor(GetType(clsLocalizations), GetType(System.Drawing.Design.UITypeEditor))> _
  Public Property Text() As String
    Get
      Return _cscValidationTab.Text
    End Get
    Set(ByVal value As String)
      ' The visible tab caption is updated together with the stored text, so the designer shows
      ' the change at once.
      _ultraTab.Text = value
      _cscValidationTab.Text = value
    End Set
  End Property

  Public Property Index() As Integer
    Get
      ' Read from the validation tab's position on the form.
      Return _cscValidationTab.IndexOnValidationForm
    End Get
    Set(ByVal value As Integer)
    End Set
  End Property

End Class
