Imports Galtarix.Transformation.Shared
Imports Galtarix.Transformation.Shared.Registry
Public Module LocatorDialogHelper
	''' <summary>
	''' Applies the sizes of the Locator dialogs from the registry.
	''' </summary>
	''' <param name="section">The registry section.</param>
	''' <param name="locatorName">The name of the locator.</param>
	''' <param name="locatorDialog">The Locator dialog.</param>
	Public Sub ApplySizeFromRegistry(ByVal section As String, ByVal locatorName As String, ByVal locatorDialog As Form)
		' A missing registry entry falls back to the current height, so the dialog keeps its size.
		' CInt throws if the stored value is not numeric.
		Dim intHeight As Integer = CInt(RegistryAccessor.Instance.GetValue(section, [String].Format("{0}.Height", locatorName), locatorDialog.Height.ToString()))
		' Assign only when the value differs, so an unchanged size sets nothing on the form.
		If locatorDialog.Height <> intHeight Then
			locatorDialog.Height = intHeight
		End If
		
		Dim intWidth As Integer = CInt(RegistryAccessor.Instance.GetValue(section, [String].Format("{0}.Width", locatorName), locatorDialog.Width.ToString()))
		If locatorDialog.Width <> intWidth Then
			locatorDialog.Width = intWidth
		End If
	End Sub
	
	''' <summary>
	''' Saves the sizes of the Locator dialogs to the registry.
	''' </summary>
	''' <param name="section">The registry section.</param>
	''' <param name="locatorName">The name of the locator.</param>
	''' <param name="locatorDialog">The Locator dialog.</param>
	Public Sub SaveSizeToRegistry(ByVal section As String, ByVal locatorName As String, ByVal locatorDialog As Form)
		' The key names ("<locatorName>.Height" and ".Width") must stay identical to those read in
		' ApplySizeFromRegistry.
		RegistryAccessor.Instance.SetValue(section, [String].Format("{0}.Height", locatorName), locatorDialog.Height.ToString())
		RegistryAccessor.Instance.SetValue(section, [String].Format("{0}.Width", locatorName), locatorDialog.Width.ToString())
	End Sub
End Module
