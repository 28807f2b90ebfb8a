' Opens a modal localization dialog from a property grid for the caption or text of one of several
' settings objects, and hands the resulting text back as the property's new value. GetEditStyle
' asks for a modal editor only when the grid supplies a component instance. EditValue then picks
' the settings object by its runtime type name and passes its localization collection to
' dlgLocalizations.Start, together with a caption built from resources. On acceptance it copies
' the active project language's text into the object's plain caption or text property. Every
' accepted edit also sets the shared g_bModified flag, and a cancelled or unmatched edit returns
' the incoming value.
Imports Galtarix.Cascade.Project
Imports Galtarix.Mailroom.Common
Imports System.Windows.Forms
Imports System.Drawing.Design

''' <summary>
''' Property-grid editor made of the two UITypeEditor overrides, which the grid calls in order: edit
''' style first, then EditValue when the user opens the editor.
''' </summary>
Public Class clsLocalizations
    Inherits System.Drawing.Design.UITypeEditor
    Public Overrides Function GetEditStyle(ByVal context As System.ComponentModel.ITypeDescriptorContext) As System.Drawing.Design.UITypeEditorEditStyle
        ' Without a component instance the base style is used, which for UITypeEditor is None, so
        ' the grid shows no editor button for the property.
        If context Is Nothing OrElse context.Instance Is Nothing Then
            Return MyBase.GetEditStyle(context)
        End If

        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        ' If the edit style has not been previously set to Modal, return immediately
        If context Is Nothing OrElse context.Instance Is Nothing OrElse provider Is Nothing Then
            ' Returns an empty string rather than the incoming value when the grid context, its
            ' instance or the service provider is absent.
            Return ""
        End If

        Dim dlgLocalizations As New dlgLocalizations
        Dim objGridItem As GridItem
        ' Keeps the incoming value when the dialog is cancelled. The caller receives this as the
        ' edited value.
        Dim startValue As Object = value
        Dim label As String = String.Empty
        Dim instance As String

        ' Matching is by simple type name, so a renamed class or a subclass falls through every
        ' case and the caller receives the incoming value.
        instance = context.Instance.GetType().Name
        ' The provider is expected to be the grid item itself. Its Label names the property being
        ' edited, is passed to the dialog and tells the two lookup captions apart. A provider of
        ' another type makes this cast throw.
        objGridItem = DirectCast(provider, GridItem)

        Select Case instance
            Case "clsPanelSelectionSettings"
                Dim panelSelectionSettings As clsPanelSelectionSettings = DirectCast(context.Instance, clsPanelSelectionSettings)
                label = My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_InplaceEditor
                ' Start receives the project, the object's caption localization collection, the
                ' shared message-box title, the dialog caption and the grid label. Only when it
                ' returns True is the caption refreshed from the collection for the project's
                ' active language and returned, so the grid shows the text of the language
                ' currently active.
                If dlgLocalizations.Start(Nothing, g_oProject, panelSelectionSettings.CaptionLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                    panelSelectionSettings.Caption = CType(panelSelectionSettings.CaptionLocalizations, ICscLocalizations).GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                    startValue = panelSelectionSettings.Caption
                    g_bModified = True
                End If

            Case "clsPanelViewerSettings"
                Dim panelSettings As clsPanelViewerSettings = DirectCast(context.Instance, clsPanelViewerSettings)
                label = My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_DocumentViewer
                If dlgLocalizations.Start(Nothing, g_oProject, panelSettings.CaptionLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                    panelSettings.Caption = CType(panelSettings.CaptionLocalizations, ICscLocalizations).GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                    startValue = panelSettings.Caption
                    g_bModified = True
                End If

            Case "clsTableSettings"
                Dim tableSettings As clsTableSettings = DirectCast(context.Instance, clsTableSettings)
                label = My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_Table
                If dlgLocalizations.Start(Nothing, g_oProject, tableSettings.CaptionLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                    tableSettings.Caption = tableSettings.CaptionLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                    startValue = tableSettings.Caption
                    g_bModified = True
                End If

            Case "clsTabSettings"
                Dim tabSettings As clsTabSettings = DirectCast(context.Instance, clsTabSettings)
                ' Tabs are named by their one-based position: a tab with Index 0 appears as Tab1
                ' in the dialog caption.
                label = String.Format(My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_Tab, "Tab" & (tabSettings.Index + 1))
                If dlgLocalizations.Start(Nothing, g_oProject, tabSettings.TextLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                    tabSettings.Text = tabSettings.TextLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                    startValue = tabSettings.Text
                    g_bModified = True
                End If

            Case "clsButtonSettings"
                Dim buttonSettings As clsButtonSettings = DirectCast(context.Instance, clsButtonSettings)
                label = String.Format(My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_Button, buttonSettings.Name)
                If dlgLocalizations.Start(Nothing, g_oProject, buttonSettings.TextLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                    buttonSettings.Text = buttonSettings.TextLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                    startValue = buttonSettings.Text
                    g_bModified = True
                End If

            Case "clsGroupSettings"
                Dim groupSettings As clsGroupSettings = DirectCast(context.Instance, clsGroupSettings)
                label = String.Format(My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_Group, groupSettings.Name)
                If dlgLocalizations.Start(Nothing, g_oProject, groupSettings.TextLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                    groupSettings.Text = groupSettings.TextLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                    startValue = groupSettings.Text
                    g_bModified = True
                End If

            Case "clsLabelSettings"
                Dim labelSettings As clsLabelSettings = DirectCast(context.Instance, clsLabelSettings)

                label = String.Format(My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_Label, labelSettings.Name)
                If dlgLocalizations.Start(Nothing, g_oProject, labelSettings.TextLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                    labelSettings.Text = labelSettings.TextLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                    startValue = labelSettings.Text
                    g_bModified = True
                End If

            Case "clsFieldLabelSettings"
                Dim fieldSettings As clsFieldLabelSettings = DirectCast(context.Instance, clsFieldLabelSettings)
                label = String.Format(My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_DisplayName, fieldSettings.FieldName)
                ' Uses a fixed property name instead of the grid label. On acceptance the label
                ' settings are notified of the change, and the incoming value is returned.
                If dlgLocalizations.Start(Nothing, g_oProject, fieldSettings.DisplayNamesLocalizations, m_sMsgBoxTitle, label, My.Resources.clsLocalization_lng.PROPERTY_DisplayName) Then
                    fieldSettings.TranslationsModified(fieldSettings.FieldName)
                    g_bModified = True
                End If

            Case "LookupSettings"
                Dim addrLookupSettings As LookupSettings = DirectCast(context.Instance, LookupSettings)
                label = String.Format(My.Resources.clsLocalization_lng.CAPTION_DlgLocalizations_Button, addrLookupSettings.Name)

                ' One LookupSettings object exposes two localized captions, so the grid label
                ' decides which collection is edited. A label matching neither resource string
                ' opens no dialog, and the incoming value is returned.
                If objGridItem.Label = My.Resources.clsDBLookupSettings_lng.DialogCaption_Name Then
                    If dlgLocalizations.Start(Nothing, g_oProject, addrLookupSettings.DialogCaptionLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                        addrLookupSettings.DialogCaption = addrLookupSettings.DialogCaptionLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                        startValue = addrLookupSettings.DialogCaption
                        g_bModified = True
                    End If
                ElseIf objGridItem.Label = My.Resources.clsDBLookupSettings_lng.ListCaption_Name Then
                    If dlgLocalizations.Start(Nothing, g_oProject, DirectCast(context.Instance, LookupSettings).ListCaptionLocalizations, m_sMsgBoxTitle, label, objGridItem.Label) Then
                        addrLookupSettings.ListCaption = addrLookupSettings.ListCaptionLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                        ' Reads the active-language text again from the collection, giving the
                        ' same text that was just stored in ListCaption.
                        startValue = addrLookupSettings.ListCaptionLocalizations.GetLocalization(CType(g_oProject, ICscProject).ActiveLanguage, True)
                        g_bModified = True
                    End If
                End If

            ' With several objects selected the instance is an array; only a notice is shown and
            ' the incoming value is returned.
            Case "Object[]"
                Windows.Forms.MessageBox.Show(My.Resources.clsLocalization_lng.Info_MultipleSelectionNotSupported, m_sMsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Select
        ' Holds either the newly stored active-language text or the value passed in, so the grid
        ' keeps its old value after a cancel.
        Return startValue
    End Function
End Class
