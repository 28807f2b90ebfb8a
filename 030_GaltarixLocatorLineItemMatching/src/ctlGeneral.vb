' Edits the general settings of a line item matching locator inside a Windows Forms user control.
' It covers the table model, the PO number and vendor ID source locators, the PO, amount and
' percentage formatters, confidence thresholds, PO discovery, price tolerances and supported
' countries. Init stores the project, class and locator definition, fills every list from the
' project, and then InitEverything loads the locator's stored values into the controls, resetting
' any stored name the lists no longer contain. Each control handler writes its value straight to
' m_oLIMLoc and raises Modified, while m_bOnInit silences those handlers whenever the code itself
' is setting control values. Buttons open application dialogs and then rebuild the lists and
' reapply the selection, because those dialogs can change the project's formatters, table models
' or countries.
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Windows.Forms

Public Class ctlGeneral

  Private m_oLocatorDef As CscLocatorDef
  Private m_oClass As CscClass
  Private m_oProject As CscProject
  ''' <summary>
  ''' Settings object behind the locator definition; every handler reads and writes its properties,
  ''' so Init must set it before any handler runs with m_bOnInit False.
  ''' </summary>
  Private m_oLIMLoc As Cascade.LineItemMatchingLocator.CscLineItemMatchingLocator
  ''' <summary>
  ''' Starts True so change events raised while the designer and Init populate the controls do not
  ''' write into m_oLIMLoc, which is Nothing until Init runs; every handler checks it first and
  ''' returns early.
  ''' </summary>
  Private m_bOnInit As Boolean = True

  ''' <summary>
  ''' Raised when the chosen table model changes, or after the table settings dialog reports a
  ''' change.
  ''' </summary>
  Public Event TableModelChanged()
  ''' <summary>
  ''' Raised after any edit to the locator settings, including when InitEverything clears a stored
  ''' name that no longer exists in the project.
  ''' </summary>
  Public Event Modified()
  ''' <summary>
  ''' Asks the host to show the named formatter; the name is the text of the selected combo item.
  ''' </summary>
  Public Event ShowFormatter(ByVal sFormatterName As String)

  ''' <summary>
  ''' The lists must be filled before InitEverything because it selects entries with
  ''' FindStringExact; on empty lists every stored name would map to index 0 and be cleared.
  ''' </summary>
  Public Sub Init(ByVal oProject As CscProject, ByVal oClass As CscClass, ByVal oLocatorDef As CscLocatorDef)

      m_oProject = oProject
      m_oClass = oClass
      m_oLocatorDef = oLocatorDef

      m_oLIMLoc = m_oLocatorDef.LocatorMethod

    InitTableModelCombo()
    InitPONumberLocatorCombo()
    InitFormatterCombo()
    InitAmountFormatterCombo()
    InitPercentageFormatterCombo()
    InitVendorIDLocatorCombo()
    InitCountryList()

    InitEverything()

    ' The price difference handlers return early while m_bOnInit is True, so the warning icons for
    ' the loaded values are set here explicitly.
    SetErrorByPriceDifference(nudOverPriceDifference.Value, lbOverPriceDifference, My.Resources.ctlGeneral_lng.Warning_OverPriceDifference)
    SetErrorByPriceDifference(nudUnderPriceDifference.Value, lbUnderPriceDifference, My.Resources.ctlGeneral_lng.Warning_UnderPriceDifference)

    ' From here on, user edits reach the handlers and are written to the locator.
    m_bOnInit = False

  End Sub

  ''' <summary>
  ''' Builds the names that can serve as PO number or vendor ID source from the locators placed
  ''' before this one only (indexes 0 to Index - 1), skipping table locators. A locator with
  ''' subfields contributes one Name.SubField entry per subfield, otherwise its plain name; for
  ''' example, Vendor with subfields ID and Name gives Vendor.ID and Vendor.Name, while Date gives
  ''' Date.
  ''' </summary>
  Private Function GetLocatorSubFields(ByVal oClass As CscClass, ByVal oThisLocDef As CscLocatorDef) As List(Of String)

      Dim iIdx As Integer
      Dim oLocDef As CscLocatorDef
      Dim sSubField As String
      Dim iSubFieldIdx As Integer
      Dim ListSubField As New List(Of String)

      For iIdx = 0 To oThisLocDef.Index - 1
          oLocDef = oClass.Locators.ItemByIndex(iIdx)
          sSubField = oLocDef.Name
          If oLocDef.FieldType <> CscExtractionFieldType.CscExtractionFieldTypeTable Then
              If oLocDef.SubFieldCount > 0 Then
                  For iSubFieldIdx = 0 To oLocDef.SubFieldCount - 1
                      ListSubField.Add(sSubField & "." & oLocDef.SubFieldName(iSubFieldIdx))
                  Next
              Else
                  ListSubField.Add(sSubField)
              End If
          End If
      Next iIdx

      Return ListSubField

  End Function
  ''' <summary>
  ''' Copies the stored locator settings into the controls. An empty name property selects the
  ''' default entry. Otherwise the name is looked up, and a name missing from the list gives -1,
  ''' which Math.Max turns into 0, the default entry; the stored name is then cleared and Modified
  ''' raised. The previous m_bOnInit is restored at the end, so calls from handlers leave edit
  ''' handling active.
  ''' </summary>
  Private Sub InitEverything()

      Dim bOldOnInit As Boolean

      bOldOnInit = m_bOnInit
      m_bOnInit = True

      If m_oLIMLoc.TableModel.Length = 0 Then
          cmbTableModels.SelectedIndex = cmbTableModels.FindStringExact(My.Resources.ctlGeneral_lng.Default_none)
      Else
          ' Example: if the stored table model was deleted from the project, FindStringExact
          ' returns -1, Math.Max gives 0, and the check below clears the stored name.
          cmbTableModels.SelectedIndex = Math.Max(0, cmbTableModels.FindStringExact(m_oLIMLoc.TableModel))
          If cmbTableModels.SelectedIndex = 0 Then
              m_oLIMLoc.TableModel = String.Empty
              RaiseEvent Modified()
          End If
      End If

      If m_oLIMLoc.PONumberLocatorName.Length = 0 Then
          cmbPONumberLocator.SelectedIndex = cmbPONumberLocator.FindStringExact(My.Resources.ctlGeneral_lng.Default_none)
      Else
          cmbPONumberLocator.SelectedIndex = Math.Max(0, cmbPONumberLocator.FindStringExact(m_oLIMLoc.PONumberLocatorName))
          If cmbPONumberLocator.SelectedIndex = 0 Then
              m_oLIMLoc.PONumberLocatorName = String.Empty
              RaiseEvent Modified()
          End If
      End If

      If m_oLIMLoc.PONumberFormatterName.Length = 0 Then
          cmbFormatter.SelectedIndex = cmbFormatter.FindStringExact(My.Resources.ctlGeneral_lng.Default_none)
          btnFormatterProperties.Enabled = False

      Else
          ' The properties button is enabled first and disabled again below if the stored
          ' formatter is missing from the list.
          btnFormatterProperties.Enabled = True
          cmbFormatter.SelectedIndex = Math.Max(0, cmbFormatter.FindStringExact(m_oLIMLoc.PONumberFormatterName))
          If cmbFormatter.SelectedIndex = 0 Then
              m_oLIMLoc.PONumberFormatterName = String.Empty
              btnFormatterProperties.Enabled = False
              RaiseEvent Modified()
          End If
      End If

      If m_oLIMLoc.AmountFormatterName.Length = 0 Then
          ' The amount list has no none entry; its index 0 is the default amount formatter label,
          ' which corresponds to an empty stored name.
          cmbAmountFormatter.SelectedIndex = cmbAmountFormatter.FindStringExact(My.Resources.ctlGeneral_lng.DefAmountFormatter)
          btnAmountFormatterProperties.Enabled = False
      Else
          btnAmountFormatterProperties.Enabled = True
          cmbAmountFormatter.SelectedIndex = Math.Max(0, cmbAmountFormatter.FindStringExact(m_oLIMLoc.AmountFormatterName))
          If cmbAmountFormatter.SelectedIndex = 0 Then
              m_oLIMLoc.AmountFormatterName = String.Empty
              btnAmountFormatterProperties.Enabled = False
              RaiseEvent Modified()
          End If
      End If

      If m_oLIMLoc.PercentageFormatterName.Length = 0 Then
          cmbPercentageFormatter.SelectedIndex = cmbPercentageFormatter.FindStringExact(My.Resources.ctlGeneral_lng.Default_none)
          btnPercentageFormatterProperties.Enabled = False
      Else
          btnPercentageFormatterProperties.Enabled = True
          cmbPercentageFormatter.SelectedIndex = Math.Max(0, cmbPercentageFormatter.FindStringExact(m_oLIMLoc.PercentageFormatterName))
          If cmbPercentageFormatter.SelectedIndex = 0 Then
              m_oLIMLoc.PercentageFormatterName = String.Empty
              btnPercentageFormatterProperties.Enabled = False
              RaiseEvent Modified()
          End If
      End If

      If m_oLIMLoc.VendorIDLocatorName.Length = 0 Then
          cmbVendorIDLocator.SelectedIndex = cmbVendorIDLocator.FindStringExact(My.Resources.ctlGeneral_lng.Default_none)
      Else
          cmbVendorIDLocator.SelectedIndex = Math.Max(0, cmbVendorIDLocator.FindStringExact(m_oLIMLoc.VendorIDLocatorName))
          If cmbVendorIDLocator.SelectedIndex = 0 Then
              m_oLIMLoc.VendorIDLocatorName = String.Empty
              RaiseEvent Modified()
          End If
      End If

      ' Confidences are stored as fractions and shown as percentages: 0.85 becomes 85 here, and
      ' the handlers divide by 100 to store 0.85 again.
      nudMinConf.Value = CInt(m_oLIMLoc.MinConfidence * 100)
      nudMinConfVendorIDLocator.Value = CInt(m_oLIMLoc.MinConfidenceVendorIDLocator * 100)
      nudMaxPo.Value = m_oLIMLoc.MaximumNumberOfDiscoveryPOs
      chkDoDiscovery.Checked = m_oLIMLoc.PerformPODiscovery
      ' Runs after both locator combos are set, because it reads their displayed text.
      InitFormatterControls()

      nudOverPriceDifference.Value = m_oLIMLoc.OverPriceInPercent
      nudUnderPriceDifference.Value = m_oLIMLoc.UnderPriceInPercent

      m_bOnInit = bOldOnInit

  End Sub


  ''' <summary>
  ''' Enables the PO formatter and PO confidence only when a PO number locator is chosen, and the
  ''' vendor confidence only when a vendor ID locator is chosen, by comparing each combo's text with
  ''' the none label.
  ''' </summary>
  Private Sub InitFormatterControls()

      cmbFormatter.Enabled = Not cmbPONumberLocator.Text = My.Resources.ctlGeneral_lng.Default_none
      nudMinConf.Enabled = Not cmbPONumberLocator.Text = My.Resources.ctlGeneral_lng.Default_none
      nudMinConfVendorIDLocator.Enabled = Not cmbVendorIDLocator.Text = My.Resources.ctlGeneral_lng.Default_none

  End Sub

  ''' <summary>
  ''' Lists every project formatter after a none entry, with no filter by formatter type.
  ''' </summary>
  Private Sub InitFormatterCombo()
      Dim i As Integer

      cmbFormatter.Items.Clear()
      cmbFormatter.Items.Add(My.Resources.ctlGeneral_lng.Default_none, My.Resources.ctlGeneral_lng.Default_none)
      For i = 0 To m_oProject.FieldFormatters.Count - 1
          cmbFormatter.Items.Add(m_oProject.FieldFormatters.Item(i).Name, m_oProject.FieldFormatters.Item(i).Name)
      Next


  End Sub

  ''' <summary>
  ''' Offers only formatters whose TypeName equals that of a new CscAmountFormatter, after the
  ''' default amount formatter entry at index 0. The stored name is selected here if it matches, and
  ''' InitEverything later selects it again by text.
  ''' </summary>
  Private Sub InitAmountFormatterCombo()
      Dim oAmountFormatter As New CscAmountFormatter
      Dim i As Integer
      Dim sFormatter As String
      Dim sOldFormatterName As String
      Dim oItem As Infragistics.Win.ValueListItem

      sOldFormatterName = m_oLIMLoc.AmountFormatterName

      cmbAmountFormatter.Items.Clear()
      oItem = cmbAmountFormatter.Items.Add(My.Resources.ctlGeneral_lng.DefAmountFormatter)

      If Len(sOldFormatterName) = 0 Then
          cmbAmountFormatter.SelectedItem = oItem

      End If

      For i = 0 To m_oProject.FieldFormatters.Count - 1
          sFormatter = m_oProject.FieldFormatters.Item(i).Name

          If m_oProject.FieldFormatters.Item(i).TypeName = oAmountFormatter.TypeName Then
              oItem = cmbAmountFormatter.Items.Add(sFormatter)
              If Len(sOldFormatterName) > 0 Then
                  If sOldFormatterName = sFormatter Then
                      cmbAmountFormatter.SelectedItem = oItem
                  End If
              End If
          End If
      Next

  End Sub

  ''' <summary>
  ''' Lists every project formatter, of any type, after a none entry, and selects the stored
  ''' percentage formatter when one matches by name.
  ''' </summary>
  Private Sub InitPercentageFormatterCombo()
      Dim oPercentageFormatter As New CscPercentageFormatter
      Dim i As Integer
      Dim sFormatter As String
      Dim sOldFormatterName As String
      Dim oFormatter As CscFieldFormatter
      Dim oItem As Infragistics.Win.ValueListItem

      sOldFormatterName = m_oLIMLoc.PercentageFormatterName

      cmbPercentageFormatter.Items.Clear()

      oItem = cmbPercentageFormatter.Items.Add(My.Resources.ctlGeneral_lng.Default_none)

      If Len(sOldFormatterName) = 0 Then
          cmbPercentageFormatter.SelectedItem = oItem

      End If

      For i = 0 To m_oProject.FieldFormatters.Count - 1
          sFormatter = m_oProject.FieldFormatters.Item(i).Name
          oFormatter = m_oProject.FieldFormatters.Item(i)

          oItem = cmbPercentageFormatter.Items.Add(sFormatter)
          If Len(sOldFormatterName) > 0 Then
              If sOldFormatterName = sFormatter Then
                  cmbPercentageFormatter.SelectedItem = oItem
              End If
          End If

      Next


  End Sub

  ''' <summary>
  ''' Fills the PO number source list from GetLocatorSubFields, leaving out the name currently used
  ''' as vendor ID source so that one entry cannot hold both roles.
  ''' </summary>
  Private Sub InitPONumberLocatorCombo()

      Dim iLocatorIdx As Integer
      Dim listSubField As List(Of String)

      cmbPONumberLocator.Items.Clear()
      cmbPONumberLocator.Items.Add(My.Resources.ctlGeneral_lng.Default_none, My.Resources.ctlGeneral_lng.Default_none)

      listSubField = Me.GetLocatorSubFields(m_oClass, m_oLocatorDef)

      For iLocatorIdx = 0 To listSubField.Count - 1

          ' The comparison uses the full Name.SubField string, so only that exact entry is left
          ' out.
          If m_oLIMLoc.VendorIDLocatorName <> listSubField.Item(iLocatorIdx) Then

              cmbPONumberLocator.Items.Add(listSubField.Item(iLocatorIdx))

          End If

      Next
  End Sub

  ''' <summary>
  ''' Mirrors InitPONumberLocatorCombo, leaving out the name currently chosen as PO number source.
  ''' </summary>
  Private Sub InitVendorIDLocatorCombo()

      Dim iLocatorIdx As Integer
      Dim listSubField As List(Of String)

      cmbVendorIDLocator.Items.Clear()
      cmbVendorIDLocator.Items.Add(My.Resources.ctlGeneral_lng.Default_none, My.Resources.ctlGeneral_lng.Default_none)

      listSubField = Me.GetLocatorSubFields(m_oClass, m_oLocatorDef)

      For iLocatorIdx = 0 To listSubField.Count - 1

          If m_oLIMLoc.PONumberLocatorName <> listSubField.Item(iLocatorIdx) Then

              cmbVendorIDLocator.Items.Add(listSubField.Item(iLocatorIdx))

          End If

      Next
  End Sub

    ''' <summary>
    ''' When any class field uses this locator, the table model combo becomes read-only, and both it
    ''' and its label get a tooltip giving the reason; otherwise the tooltips are removed and
    ''' editing is allowed. The list then holds a none entry followed by every project table model.
    ''' </summary>
    Private Sub InitTableModelCombo()

        Dim iTabIdx As Integer
        Dim oTable As CscTableModel
        Dim bLocatorUsed As Boolean

        bLocatorUsed = LocatorIsUsed()
        If bLocatorUsed Then
            cmbTableModels.ReadOnly = True
            UltraToolTipManager1.SetUltraToolTip(lblTableModel, GetToolTipInfo(Nothing, My.Resources.ctlGeneral_lng.Error_LocatorIsUsed))
            UltraToolTipManager1.SetUltraToolTip(cmbTableModels, GetToolTipInfo(Nothing, My.Resources.ctlGeneral_lng.Error_LocatorIsUsed))
        Else
            UltraToolTipManager1.SetUltraToolTip(lblTableModel, Nothing)
            UltraToolTipManager1.SetUltraToolTip(cmbTableModels, Nothing)
            cmbTableModels.ReadOnly = False
        End If

        cmbTableModels.Items.Clear()
        cmbTableModels.Items.Add(My.Resources.ctlGeneral_lng.Default_none, My.Resources.ctlGeneral_lng.Default_none)
        For iTabIdx = 0 To m_oProject.TableModels.Count - 1
            oTable = m_oProject.TableModels.Item(iTabIdx)
            cmbTableModels.Items.Add(oTable.Name, oTable.Name)
        Next

    End Sub
  
  ''' <summary>
  ''' Returns True as soon as one field of the class names this locator definition as its locator,
  ''' and False when none does or the class has no fields.
  ''' </summary>
  Private Function LocatorIsUsed() As Boolean

      Dim oFieldDef As CscFieldDef
      Dim iFieldIdx As Integer
      Dim bLocatorUsed As Boolean

      For iFieldIdx = 0 To m_oClass.Fields.Count - 1
          oFieldDef = m_oClass.Fields.Item(iFieldIdx)
          If oFieldDef.Locator = m_oLocatorDef.Name Then
              bLocatorUsed = True
              Exit For
          End If
      Next

      LocatorIsUsed = bLocatorUsed
  End Function


    ''' <summary>
    ''' The table settings dialog can change table models and formatters, so every dependent list is
    ''' rebuilt, and InitEverything reselects the stored values and clears names that disappeared.
    ''' </summary>
    Private Sub btnTableModels_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTableModels.Click
        Dim bTableSettingsChanged As Boolean

        pApplicationWindow.ShowTableSettingsDialog(bTableSettingsChanged)
        InitTableModelCombo()
        InitFormatterCombo()
        InitAmountFormatterCombo()
        InitPercentageFormatterCombo()
        InitEverything()

        ' TableModelChanged is raised only when the flag is True after the dialog call returns.
        If bTableSettingsChanged Then
            RaiseEvent TableModelChanged()
        End If

    End Sub

    ''' <summary>
    ''' After the formatter dialog the lists are rebuilt the same way, because stored formatter
    ''' names may no longer exist.
    ''' </summary>
    Private Sub btnFormatting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormatting.Click
        pApplicationWindow.ShowFormatterDialog()
        InitTableModelCombo()
        InitFormatterCombo()
        InitAmountFormatterCombo()
        InitPercentageFormatterCombo()
        InitEverything()

    End Sub

    ''' <summary>
    ''' Handles btnFormatters and performs the same refresh as btnFormatting_Click.
    ''' </summary>
    Private Sub btnPercentageFormatter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormatters.Click
        pApplicationWindow.ShowFormatterDialog()
        InitTableModelCombo()
        InitFormatterCombo()
        InitAmountFormatterCombo()
        InitPercentageFormatterCombo()
        InitEverything()

    End Sub


    ''' <summary>
    ''' Ignored while the code fills the controls or when nothing is selected. Picking the none
    ''' entry stores an empty name and disables the properties button; any other entry stores its
    ''' value.
    ''' </summary>
    Private Sub cmbFormatter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFormatter.SelectionChangeCommitted

    If m_bOnInit Then
      Exit Sub
    End If

    If Me.cmbFormatter.SelectedItem Is Nothing Then
      Exit Sub
    End If

    If CStr(cmbFormatter.Value) = My.Resources.ctlGeneral_lng.Default_none Then
      m_oLIMLoc.PONumberFormatterName = String.Empty
      btnFormatterProperties.Enabled = False
    Else
      m_oLIMLoc.PONumberFormatterName = CStr(cmbFormatter.Value)
      btnFormatterProperties.Enabled = True

    End If

    InitFormatterControls()

    RaiseEvent Modified()

  End Sub

  ''' <summary>
  ''' Decides by index instead of text: index 0, the default amount formatter entry, stores an empty
  ''' name, and any later index stores the formatter name.
  ''' </summary>
  Private Sub cmbAmountFormatter_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAmountFormatter.SelectionChangeCommitted

    If m_bOnInit Then
      Exit Sub
    End If

    If Me.cmbAmountFormatter.SelectedItem Is Nothing Then
      Exit Sub
    End If


    If cmbAmountFormatter.SelectedIndex > 0 Then
      m_oLIMLoc.AmountFormatterName = CStr(cmbAmountFormatter.Value)
      btnAmountFormatterProperties.Enabled = True
    Else
      m_oLIMLoc.AmountFormatterName = String.Empty
      btnAmountFormatterProperties.Enabled = False
    End If


    RaiseEvent Modified()
  End Sub
  ''' <summary>
  ''' Stores the new PO source, then rebuilds the vendor ID list so it excludes that name.
  ''' InitEverything then reselects the vendor ID entry in the rebuilt list and refreshes the
  ''' enabled state of the formatter and confidence controls.
  ''' </summary>
  Private Sub cmbPONumberLocator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPONumberLocator.SelectionChangeCommitted

      If m_bOnInit Then
          Exit Sub
      End If

      If Me.cmbPONumberLocator.SelectedItem Is Nothing Then
          Exit Sub
      End If

      If CStr(cmbPONumberLocator.Value) = My.Resources.ctlGeneral_lng.Default_none Then
          m_oLIMLoc.PONumberLocatorName = String.Empty
      Else
          m_oLIMLoc.PONumberLocatorName = CStr(cmbPONumberLocator.Value)

      End If

      InitVendorIDLocatorCombo()

      InitEverything()

      RaiseEvent Modified()

  End Sub

  ''' <summary>
  ''' Works like the PO number handler with the roles swapped: the PO number list is rebuilt to
  ''' exclude the new vendor ID source before InitEverything reselects.
  ''' </summary>
  Private Sub cmbVendorIDLocator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVendorIDLocator.SelectionChangeCommitted

      If m_bOnInit Then
          Exit Sub
      End If

      If Me.cmbVendorIDLocator.SelectedItem Is Nothing Then
          Exit Sub
      End If

      If CStr(cmbVendorIDLocator.Value) = My.Resources.ctlGeneral_lng.Default_none Then
          m_oLIMLoc.VendorIDLocatorName = String.Empty
      Else
          m_oLIMLoc.VendorIDLocatorName = CStr(cmbVendorIDLocator.Value)
      End If

      InitPONumberLocatorCombo()

      InitEverything()

      RaiseEvent Modified()

  End Sub

  ''' <summary>
  ''' Stores the chosen table model, or an empty name for the none entry, and raises
  ''' TableModelChanged in addition to Modified.
  ''' </summary>
  Private Sub cmbTableModels_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTableModels.SelectionChangeCommitted

    If m_bOnInit Then
      Exit Sub
    End If

    If Me.cmbTableModels.SelectedItem Is Nothing Then
      Exit Sub
    End If

    If CStr(cmbTableModels.Value) = My.Resources.ctlGeneral_lng.Default_none Then
      m_oLIMLoc.TableModel = String.Empty
    Else
      m_oLIMLoc.TableModel = CStr(cmbTableModels.Value)
    End If

    RaiseEvent Modified()
    RaiseEvent TableModelChanged()

  End Sub

  ''' <summary>
  ''' Index 0 is the none entry and stores an empty name; any other index stores the selected
  ''' formatter name.
  ''' </summary>
  Private Sub cmbPercentageFormatter_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPercentageFormatter.SelectionChangeCommitted
    If m_bOnInit Then
      Exit Sub
    End If

    If Me.cmbPercentageFormatter.SelectedItem Is Nothing Then
      Exit Sub
    End If

    If cmbPercentageFormatter.SelectedIndex > 0 Then
      m_oLIMLoc.PercentageFormatterName = CStr(cmbPercentageFormatter.Value)
      btnPercentageFormatterProperties.Enabled = True
    Else
      m_oLIMLoc.PercentageFormatterName = String.Empty
      btnPercentageFormatterProperties.Enabled = False
    End If

    RaiseEvent Modified()
  End Sub
  ''' <summary>
  ''' Asks the host to open the selected PO formatter unless nothing or the none entry is selected.
  ''' </summary>
  Private Sub btnFormatterProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormatterProperties.Click

    If (Me.cmbFormatter.SelectedItem IsNot Nothing) AndAlso (cmbFormatter.SelectedItem.ToString() <> My.Resources.ctlGeneral_lng.Default_none) Then
      RaiseEvent ShowFormatter(cmbFormatter.SelectedItem.ToString())
    End If

  End Sub

  ''' <summary>
  ''' The default amount formatter entry is excluded, since it corresponds to an empty stored name.
  ''' </summary>
  Private Sub btnAmountFormatterProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAmountFormatterProperties.Click
    If (Me.cmbAmountFormatter.SelectedItem IsNot Nothing) AndAlso (cmbAmountFormatter.SelectedItem.ToString() <> My.Resources.ctlGeneral_lng.DefAmountFormatter) Then
      RaiseEvent ShowFormatter(cmbAmountFormatter.SelectedItem.ToString())
    End If
  End Sub

  ''' <summary>
  ''' Raises ShowFormatter with the selected percentage formatter's text when an item is selected.
  ''' </summary>
  Private Sub btnPercentageFormatterProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPercentageFormatterProperties.Click
      If (Me.cmbPercentageFormatter.SelectedItem IsNot Nothing) AndAlso (cmbPercentageFormatter.SelectedItem.ToString() IsNot My.Resources.ctlGeneral_lng.Default_none) Then
        RaiseEvent ShowFormatter(cmbPercentageFormatter.SelectedItem.ToString())
      End If
  End Sub

  ''' <summary>
  ''' Writes the maximum number of discovery POs straight to the locator.
  ''' </summary>
  Private Sub nudMaxPo_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMaxPo.ValueChanged
    If m_bOnInit Then
      Exit Sub
    End If
    m_oLIMLoc.MaximumNumberOfDiscoveryPOs = nudMaxPo.Value

    RaiseEvent Modified()
  End Sub

  Private Sub chkDoDiscovery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDoDiscovery.CheckedChanged

    If m_bOnInit Then
      Exit Sub
    End If

    m_oLIMLoc.PerformPODiscovery = chkDoDiscovery.Checked

    RaiseEvent Modified()

  End Sub

  ''' <summary>
  ''' Stored as a fraction, so a spin value of 85 stores 0.85.
  ''' </summary>
  Private Sub nudMinConf_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMinConf.ValueChanged
  
    If m_bOnInit Then
      Exit Sub
    End If

    m_oLIMLoc.MinConfidence = nudMinConf.Value / 100

    RaiseEvent Modified()

  End Sub

    ''' <summary>
    ''' Uses the same percentage-to-fraction conversion for the vendor ID confidence, so 70 stores
    ''' 0.7.
    ''' </summary>
    Private Sub nudMinConfVendorIDLocator_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudMinConfVendorIDLocator.ValueChanged

        If m_bOnInit Then
            Exit Sub
        End If
        m_oLIMLoc.MinConfidenceVendorIDLocator = nudMinConfVendorIDLocator.Value / 100
        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Stores the tolerance as a whole percentage and refreshes the warning next to the spin box.
    ''' </summary>
    Private Sub nudOverPriceDifference_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudOverPriceDifference.ValueChanged
        If m_bOnInit Then
            Exit Sub
        End If

        m_oLIMLoc.OverPriceInPercent = nudOverPriceDifference.Value

        SetErrorByPriceDifference(nudOverPriceDifference.Value, lbOverPriceDifference, My.Resources.ctlGeneral_lng.Warning_OverPriceDifference)

        RaiseEvent Modified()
    End Sub

    Private Sub nudUnderPriceDifference_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudUnderPriceDifference.ValueChanged
        If m_bOnInit Then
            Exit Sub
        End If

        m_oLIMLoc.UnderPriceInPercent = nudUnderPriceDifference.Value

        SetErrorByPriceDifference(nudUnderPriceDifference.Value, lbUnderPriceDifference, My.Resources.ctlGeneral_lng.Warning_UnderPriceDifference)

        RaiseEvent Modified()
    End Sub

    ''' <summary>
    ''' Shows the warning on the given control only for values above 3 percent: 4 shows it, while 3
    ''' or below clears it by setting an empty error string.
    ''' </summary>
    Private Sub SetErrorByPriceDifference(priceDifferenceInPercent As Decimal, targetControl As Control, errorMessage As String)

        If priceDifferenceInPercent > 3 Then
            ErrorProvider1.SetError(targetControl, errorMessage)
        Else
            ErrorProvider1.SetError(targetControl, String.Empty)
        End If

    End Sub

    ''' <summary>
    ''' The tooltips for the three formatter properties buttons are attached once here, since they
    ''' do not depend on the loaded locator.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        UltraToolTipManager1.SetUltraToolTip(btnFormatterProperties, GetToolTipInfo(Nothing, My.Resources.ctlGeneral_lng.Tooltip_FormatterProperties))
        UltraToolTipManager1.SetUltraToolTip(btnPercentageFormatterProperties, GetToolTipInfo(Nothing, My.Resources.ctlGeneral_lng.Tooltip_FormatterProperties))
        UltraToolTipManager1.SetUltraToolTip(btnAmountFormatterProperties, GetToolTipInfo(Nothing, My.Resources.ctlGeneral_lng.Tooltip_FormatterProperties))
    End Sub

    ''' <summary>
    ''' A header of Nothing or an empty header leaves the title unset, because Len returns 0 for
    ''' both. The text is wrapped in a formatted paragraph with a fixed width so that long messages
    ''' wrap.
    ''' </summary>
    Friend Function GetToolTipInfo(ByVal sHeader As String, ByVal sText As String) As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo

        Dim ttiTipInfo As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo

        If Len(sHeader) > 0 Then
            ttiTipInfo.ToolTipTitle = sHeader
        End If

        ttiTipInfo.ToolTipTextFormatted = "<p style=""width: 200px; margin-left: 10px; margin-right: 10px;..."">" & sText & "</p>"

        Return ttiTipInfo

    End Function

  ''' <summary>
  ''' The country settings dialog may change the project countries, so the list is rebuilt and the
  ''' checks reapplied.
  ''' </summary>
  Private Sub btnCountrySettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCountrySettings.Click
    pApplicationWindow.ShowCountrySettingsDialog()
    InitCountryList()
  End Sub

  ''' <summary>
  ''' Lists each project country whose GeoID maps to a non-empty name, unchecked, and then checks
  ''' the countries the locator already supports. A locator GeoID with no matching list entry gets
  ''' an IndexOf result of -1 and is skipped.
  ''' </summary>
  Private Sub InitCountryList()
    clbCountries.Items.Clear()

    Dim iIdx As Integer
    Dim iCount As Integer
    Dim sCountryName As String

    iCount = m_oProject.CountrySettings.Count - 1
    For iIdx = 0 To iCount
      sCountryName = Galtarix.Shared.Culture.GeoID2CountryName(m_oProject.CountrySettings.ItemByIndex(iIdx).GeoID)
      If sCountryName.Length > 0 Then
        clbCountries.Items.Add(sCountryName)
        clbCountries.SetItemChecked(clbCountries.Items.Count - 1, False)
      End If
    Next

    ' Keeps SetItemChecked below from reaching clbCountries_ItemCheck, which would otherwise call
    ' AddGeoID for entries loaded from the locator.
    m_bOnInit = True

    iCount = m_oLIMLoc.GetGeoIDCount - 1
    For iIdx = 0 To iCount
      Dim iCountryIdx As Integer = clbCountries.Items.IndexOf(Galtarix.Shared.Culture.GeoID2CountryName(m_oLIMLoc.GetGeoID(iIdx)))
      If iCountryIdx >= 0 Then
        clbCountries.SetItemChecked(iCountryIdx, True)
      End If
    Next

    m_bOnInit = False

  End Sub

  ''' <summary>
  ''' ItemCheck fires before the state changes, so e.NewValue gives the state being set. The country
  ''' name is converted back to a GeoID and added or removed; an indeterminate state changes nothing
  ''' but still raises Modified.
  ''' </summary>
  Private Sub clbCountries_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbCountries.ItemCheck
    If m_bOnInit Then
      Exit Sub
    End If

    If e.NewValue = CheckState.Checked Then
      m_oLIMLoc.AddGeoID(Galtarix.Shared.Culture.CountryName2GeoID(clbCountries.Items(e.Index)))
    ElseIf CInt(e.NewValue) = CheckState.Unchecked Then
      m_oLIMLoc.RemoveGeoID(Galtarix.Shared.Culture.CountryName2GeoID(clbCountries.Items(e.Index)))
    End If

    RaiseEvent Modified()
  End Sub

    Private Sub ctlGeneral_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        'It might be that the width was too small to see it and we automatically set
        'the scrollbars to be visible. In this case we need to even the form height and
        'width again to match the LineItemMatching tab.

        Dim iVal As Integer

        'Only set the height and width if is valid. It can be that the dialog is
        'too small and the client area is 0.
        If Me.Width <> 0 AndAlso Me.Height <> 0 Then
            ' Each group box is stretched to 8 pixels short of the control's right or bottom edge;
            ' for example, a width of 600 with the group at left 200 gives 392. Results of zero or
            ' less are skipped, so a tiny control never sets zero or negative sizes.
            iVal = Me.Width - gbxPONumberLocator.Left - 8
            If iVal > 0 Then gbxPONumberLocator.Width = iVal

            iVal = Me.Height - gbxAmountSettings.Top - 8
            If iVal > 0 Then gbxAmountSettings.Height = iVal

            iVal = Me.Width - gbxAmountSettings.Left - 8
            If iVal > 0 Then gbxAmountSettings.Width = iVal

            iVal = Me.Height - gbxSupportedCountries.Top - 8
            If iVal > 0 Then gbxSupportedCountries.Height = iVal

        End If
    End Sub
End Class
