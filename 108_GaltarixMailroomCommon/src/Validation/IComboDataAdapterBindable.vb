' Describes a control that works with a combo adapter: Initialize takes the project, the combo
' settings, a read-only flag, a font description and a capitalization flag, Bind attaches an
' IComboDataAdapter, and Value is a string property.
Imports Galtarix.Cascade.Project

Namespace Validation
Public Interface IComboDataAdapterBindable

    Property Value As String
    Sub Bind(ByVal adapter As IComboDataAdapter)
    Sub Initialize(ByVal project As CscProject,
                             ByVal comboSettings As CscValidationComboSettings,
                             ByVal bReadOnly As Boolean,
                             ByVal fontDesc As String,
                             ByVal bForceCapital As Boolean)
End Interface
End Namespace
