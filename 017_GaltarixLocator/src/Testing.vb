Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Public Module Testing
	''' <summary>
	''' Executes all input locators before the current locator selected.
	''' </summary>
	''' <param name="testExecutionMode">The execution mode for all input locators.</param>
	''' <param name="cscClass">Current CascadeClass.</param>
	''' <param name="cscLocatorDef">Current CascadeLocator.</param>
	''' <param name="xDoc">Current XDocument.</param>
	Public Sub ExecuteInputLocators(testExecutionMode As ILocatorDialog.eTestExecutionMode, cscClass As CscClass, cscLocatorDef As CscLocatorDef, xDoc As Galtarix.Cascade.XDoc.CscXDocument)
		' A fresh empty list, so only the locators chosen by the mode are run.
		Dim additionalDependentLocator As New List(Of String)()
		ExecuteInputLocators(testExecutionMode, cscClass, cscLocatorDef, xDoc, additionalDependentLocator)
	End Sub

	''' <summary>
	''' Executes all input locators before the current locator selected.
	''' </summary>
	''' <param name="testExecutionMode">The execution mode for all input locators.</param>
	''' <param name="cscClass">Current CascadeClass.</param>
	''' <param name="cscLocatorDef">Current CascadeLocator.</param>
	''' <param name="xDoc">Current XDocument.</param>
	''' <param name="additionalDependentLocator">Additional internal locator to be locate with the class.
	''' Like the default location, or "key specific strings" of clauses training.</param>
	Public Sub ExecuteInputLocators(testExecutionMode As ILocatorDialog.eTestExecutionMode, cscClass As CscClass, cscLocatorDef As CscLocatorDef, xDoc As Galtarix.Cascade.XDoc.CscXDocument, additionalDependentLocator As List(Of String))
		' Local mode returns without locating anything.
		If testExecutionMode <> ILocatorDialog.eTestExecutionMode.Local Then
			' This is the caller's own list, not a copy, so it is appended to. Reusing one list
			' across calls makes the appended locators run again.
			Dim dependentLocatorList As List(Of String) = additionalDependentLocator
			Select Case testExecutionMode
				Case ILocatorDialog.eTestExecutionMode.Dependent
					dependentLocatorList.AddRange(cscClass.DependentLocators(cscLocatorDef).ToList())
				Case ILocatorDialog.eTestExecutionMode.All
					dependentLocatorList.AddRange(cscClass.AllLocatorsBeforeIndex(cscLocatorDef.Index).ToList())
				' Unreachable because of the outer If. It is kept only so the Select lists every
				' mode.
				Case ILocatorDialog.eTestExecutionMode.Local
			End Select

			' Runs in list order: the additional locators first, then the mode's locators. A name
			' that appears twice is located twice.
			For i = 0 To dependentLocatorList.Count - 1
				Dim resultLocator As CscLocatorDef = cscClass.Locators.ItemByName(dependentLocatorList(i))
				cscClass.Locate(xDoc, resultLocator.Index)
			Next
		End If
	End Sub

	''' <summary>
	''' Gets the name of the locator from the fieldname of the corresponding xDoc field.
	''' </summary>
	''' <param name="locatorFieldName">full field name of a subfield xDoc field.</param>
	''' <returns>Locator name</returns>
	Public Function GetLocatorName(locatorFieldName As String) As String
		Dim locatorName As String = Nothing
		If String.IsNullOrEmpty(locatorFieldName) Then
			locatorName = String.Empty
		Else
			' Takes the text before the first dot: "Total.Amount" gives "Total", "Total" stays
			' "Total", ".x" gives "".
			locatorName = If(locatorFieldName.Contains("."), locatorFieldName.Split("."c)(0), locatorFieldName)
		End If

		Return locatorName
	End Function

	''' <summary>
	''' Checks if the a string is a locator.
	''' </summary>
	''' <param name="locatorName">String with the potentially locator name.</param>
	''' <param name="xDoc">The XDoc containing the locator.</param>
	''' <returns>The locator name or String.Empty is not a valid locator.</returns>
	Public Function CheckLocatorName(locatorName As String, xDoc As ICscXDocument) As [String]
		' AndAlso skips the lookup for a null or empty name, so xDoc is only used when a name is
		' given. Unknown names return String.Empty.
		Return IIf(Not String.IsNullOrEmpty(locatorName) AndAlso xDoc.Locators.Exists(locatorName), locatorName, String.Empty).ToString()
	End Function
End Module
