' Part of the ctlFieldDef user control. One method keeps the field grid and the field definitions
' in step when a locator's subfield is renamed: it rewrites every "Locator.Subfield" reference
' that matches. Two nested classes keep an ordered list of internal-name and display-name pairs.
' That list can turn a display name back into its internal name, or build one delimited string
' from all the display names.
Option Strict Off
Option Explicit On 

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade
Imports Galtarix.Cascade.AFC
Imports Galtarix.Cascade.TableLoc
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.Cascade.Stat
Imports Galtarix.Shared
Imports Galtarix.Recognizer
Imports Infragistics.Win.UltraWinGrid

Partial Public Class ctlFieldDef
	Inherits System.Windows.Forms.UserControl
	' -- member variables

	Public Delegate Sub ChangedEventHandler()

	''' <summary>
	''' Column 2 of each grid row holds a reference in the form "Locator.Subfield", and column 0
	''' holds the field name used to find the matching CscFieldDef in m_oClass.Fields. The text is
	''' split at its first dot, so "Loc1.Sub.A" gives the locator "Loc1" and the subfield "Sub.A".
	''' </summary>
	Private Sub CheckFieldsAfterSubFieldRename(ByVal LocatorName As String, ByVal OldSubfieldName As String, ByVal NewSubfieldName As String)
		Dim oCell As UltraGridCell
		Dim nIndex As Integer
		Dim oRow As UltraGridRow

		Dim sLocator As String
		Dim sSubfield As String

		Dim oField As CscFieldDef

		For Each oRow In FieldGrid.Rows
			oCell = oRow.Cells(2)

			nIndex = oCell.Text.IndexOf(".")
			' Rows whose reference has no dot are not bound to a locator subfield and are left
			' unchanged.
			If nIndex = -1 Then
				Continue For
			End If

			sLocator = oCell.Text.Substring(0, nIndex)
			sSubfield = oCell.Text.Substring(nIndex + 1, oCell.Text.Length - nIndex - 1)

			If sLocator = LocatorName And sSubfield = OldSubfieldName Then
				' The grid cell and the field definition are both updated, so the display and the
				' data model agree. oRow.Update then commits the edited cell value through the
				' grid.
				oField = m_oClass.Fields.ItemByName(oRow.Cells(0).Text)
				oCell.Value = LocatorName & "." & NewSubfieldName
				oField.Locator = LocatorName
				oField.LocatorSubField = NewSubfieldName
				oRow.Update()
			End If
		Next oRow
	End Sub

	Private Class clsNameMappingItem
		Friend m_InternalName As String
		Friend m_DisplayName As String

		Public Sub New(ByVal InternalName As String, ByVal DisplayName As String)
			m_InternalName = InternalName
			m_DisplayName = DisplayName
		End Sub

		Public ReadOnly Property DisplayName() As String
			Get
				Return m_DisplayName
			End Get
		End Property

		Public ReadOnly Property InternalName() As String
			Get
				Return m_InternalName
			End Get
		End Property

	End Class

	''' <summary>
	''' Keeps its items in the order they were added. Duplicate display names are allowed, but a
	''' lookup only ever finds the first one.
	''' </summary>
	Private Class clsNameMapping
		Private m_vMapping As List(Of clsNameMappingItem)

		Public Sub New()
			m_vMapping = New List(Of clsNameMappingItem)
		End Sub

		Public Sub AddItem(ByVal InternalName As String, ByVal DisplayName As String)
			Dim oItem As New clsNameMappingItem(InternalName, DisplayName)
			m_vMapping.Add(oItem)
		End Sub

		Public ReadOnly Property Count() As Integer
			Get
				Return m_vMapping.Count
			End Get
		End Property

		Default Public ReadOnly Property Item(ByVal index As Integer) As clsNameMappingItem
			Get
				Return m_vMapping.Item(index)
			End Get
		End Property

		''' <summary>
		''' Scans the list in order and returns the internal name of the first item whose display
		''' name matches. Returns an empty string when nothing matches or the list is empty.
		''' </summary>
		Public Function GetInternalNameByDisplayName(ByVal DisplayName As String) As String
			Dim iIndex As Integer
			Dim oItem As clsNameMappingItem

			For iIndex = 0 To m_vMapping.Count - 1
				oItem = m_vMapping.Item(iIndex)
				If oItem.DisplayName = DisplayName Then
					Return oItem.InternalName
				End If
			Next iIndex

			Return ""
		End Function

		''' <summary>
		''' Adds a delimiter after each display name once the running text is non-empty, then cuts
		''' the final character. Items "A" and "B" with ";" give "A;B;" and then "A;B". Only one
		''' character is cut, so the delimiter is expected to be a single character. An empty list
		''' returns an empty string.
		''' </summary>
		Public Function GetComboString(ByVal DelimiterChar As String) As String
			Dim iIndex As Integer
			Dim oItem As clsNameMappingItem
			Dim sTemp As String

			sTemp = ""
			For iIndex = 0 To m_vMapping.Count - 1
				oItem = m_vMapping.Item(iIndex)
				sTemp = sTemp & oItem.DisplayName
				If sTemp.Length > 0 Then
					sTemp = sTemp & DelimiterChar
				End If
			Next iIndex

			If Len(sTemp) > 0 Then
				Return Microsoft.VisualBasic.Strings.Left(sTemp, sTemp.Length - 1)
			Else
				Return ""
			End If
		End Function

	End Class
End Class
