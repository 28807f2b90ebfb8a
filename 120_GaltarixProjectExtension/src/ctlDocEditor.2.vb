' Hosts a document viewer beside a field-groups panel and sends documents and field results to
' both. InitializeDocEditor must run first: it builds the field groups from the project, class and
' document and sets m_bFieldGroupsInitialized, and DisplayDocument throws until that flag is set.
' DisplayDocument loads a document through SetDocument and enables selection and insertion, or
' resets the viewer and field values when no document is left. The Display…Results methods store
' the field collections in m_oXDocFields and m_oExtrFields before calling the matching show
' routine, and Clear releases the loaded document and resets page, field and tooltip state.
Imports Infragistics.Win.UltraWinStatusBar
Imports Galtarix.Shared
Imports Galtarix.Transformation.Shared.Interfaces.Document.Editor
Imports Galtarix.WinWrapBasic.V9
Imports Galtarix.Locator
Imports Galtarix.Locator.Table
Imports Galtarix.Memphis
Imports Galtarix.Memphis.Forms
Imports Galtarix.Memphis.TreeGrid
Imports Galtarix.Memphis.Viewer
Imports Galtarix.Cascade
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Project
Imports Galtarix.TransConf.Repository.Interface
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Transformation.Product.Component
Imports Infragistics.Win.UltraWinEditors
Imports InvoiceLoc = Galtarix.Cascade.InvoiceLoc

Partial Public Class ctlDocEditor
  Inherits UserControl
  Implements IDocViewer
  Implements IDocumentViewer
  Implements IDocumentViewerProperties


#Region "private members"

  '***** tooltip stuff *************


#End Region

#Region "events"



#End Region

#Region "public properties"

  Public Property FieldsVisible() As Boolean
    Get
      Return m_FieldsVisible
    End Get
    Set(ByVal bVal As Boolean)
      m_FieldsVisible = bVal
      ' Hiding saves the current mode in m_PrevDisplayMode and forces extraction results; showing
      ' restores that mode and takes the width from m_FieldsWidth, not from the width the panel
      ' had before it was hidden.
      If m_FieldsVisible = False Then
        Panel_Left.Width = 0
        Panel_Left.Visible = False
        Splitter1.Visible = False
        m_PrevDisplayMode = m_DisplayMode
        DisplayMode = eDisplayMode.DISPLAY_EXTRACTION_RESULTS
      Else
        Panel_Left.Width = m_FieldsWidth
        Splitter1.Visible = True
        Panel_Left.Visible = True
        DisplayMode = m_PrevDisplayMode
      End If
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> Public ReadOnly Property ILocatorDocViewer() As IDocumentViewer
    Get
      ' Returns the control itself, so callers reach its IDocumentViewer members through this
      ' property.
      Return (Me)
    End Get
  End Property

  'functions used from locator user control for Treeviews
  Public Sub SetHeaderLabel(ByVal sText As String)
    lblHeader.Text = sText
  End Sub

  Public Sub Clear()
    ' Images are unloaded while the document reference still exists, because the next line drops
    ' it.
    If m_oXDoc IsNot Nothing Then m_oXDoc.CDoc.UnloadImages()
    m_oXDoc = Nothing
    m_oXDocFields = Nothing
    m_oExtrFields = Nothing
    m_CurrentPage = 0            'current page
    m_InternalField = Nothing         'current field
    m_CurrentTooltipField = Nothing
    m_CurrentTooltipWord = Nothing
    CtlFieldGroups1.ClearFieldValues()
    Me.MpsViewer1.Document = Nothing
    ' Zero DPI values tell listeners that no document is shown; DisplayDocument raises the same
    ' event when it ends with no document.
    RaiseEvent DpiChanged(0, 0)
    ' Forces a collection so the released document and images are reclaimed now rather than later.
    GC.Collect()
  End Sub

#Region "not implemented"

  <System.ComponentModel.Browsable(False)> Public Property ViewerPanToField() As Boolean
    Get
      Return m_ViewerPanToField
    End Get
    Set(ByVal bVal As Boolean)
      m_ViewerPanToField = bVal
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> Public Property ViewerSelectField() As Boolean
    Get
      Return m_ViewerSelectField
    End Get
    Set(ByVal bVal As Boolean)
      m_ViewerSelectField = bVal
    End Set
  End Property

  <System.ComponentModel.Browsable(False)> Public Property WidthFieldTree() As Integer
    Get
      ' Reads and writes the left panel width directly, the same value FieldsVisible sets to 0
      ' when hiding the fields.
      Return Panel_Left.Width
    End Get
    Set(ByVal ip As Integer)
      Panel_Left.Width = ip
    End Set
  End Property
#End Region


  <System.ComponentModel.Browsable(False)> Public Property MsgBoxTitle() As String
    Get
      Return m_MsgBoxTitle
    End Get
    Set(ByVal value As String)
      m_MsgBoxTitle = value
    End Set
  End Property

  Public Sub ShowExtractionResults(ByVal bVal As Boolean)
    m_ShowExtractionFields = bVal
    CtlFieldGroups1.ShowExtractionFields(bVal)
  End Sub

  Public Sub ShowConfidence(ByVal bVal As Boolean)
    CtlFieldGroups1.ShowConfidence(bVal)
  End Sub

  Public Sub DeactivateNonTrainableFields()
    CtlFieldGroups1.DeactivateNonTrainableFields()
  End Sub

  Public Sub WriteProtectNonTrainableFields()
    CtlFieldGroups1.WriteProtectNonTrainableFields()
  End Sub

  Public Sub ShowMenuButton(ByVal bVal As Boolean)
    CtlFieldGroups1.ShowMenuButton(bVal)
  End Sub

  Public Sub ShowXDocFieldButton(ByVal bVal As Boolean)
    btnShowXDocFields.Visible = bVal
  End Sub

  Public Sub SelectFirstField()
    CtlFieldGroups1.SelectFirstField()
  End Sub

  Public Function AllFieldsDisabled() As Boolean
    Return CtlFieldGroups1.AllFieldsDisabled
  End Function

#End Region

#Region "public initialization function"

  Public Sub InitializeDocEditor(ByVal oXDoc As Galtarix.Cascade.XDoc.CscXDocument, ByVal oProj As CscProject, ByVal oClass As CscClass, _
                                  ByVal bShowExtractionFields As Boolean, ByVal bShowXDocFields As Boolean, ByVal oParent As Form)

    m_ShowExtractionFields = bShowExtractionFields
    m_ShowXDocFields = bShowXDocFields
    ' Each call builds a new FieldGroups from the given project, class and document.
    Dim FieldGroups1 As New FieldGroups
    FieldGroups1.InitFieldGroups(oProj, oClass, oXDoc)
#If Not DEBUG Then
    ' Layout is paused only in non-debug builds, so the panel is not laid out again for each field
    ' that DisplayFields adds.
    Me.SuspendLayout()
#End If
    CtlFieldGroups1.DisplayFields(FieldGroups1, oXDoc, oProj, oClass, _
      bShowExtractionFields, bShowXDocFields, oParent)
#If Not DEBUG Then
    Me.ResumeLayout(True)
#End If
    If m_ShowExtractionFields Then    'ajust states of the XDoc fields toggle button in case ThisDoc Script set it to false
      ' If the button already matches the flag, ShowXDocFields is called directly; otherwise only
      ' the button's Checked state is changed. For example, with the flag True and the button
      ' unchecked, the button is set to checked.
      If btnShowXDocFields.Checked = m_ShowXDocFields Then CtlFieldGroups1.ShowXDocFields(m_ShowXDocFields) Else btnShowXDocFields.Checked = m_ShowXDocFields
    End If
    m_bFieldGroupsInitialized = True
  End Sub

#End Region

#Region "public doc viewer data functions"

  Public ReadOnly Property CurrentDocNode() As CscDocNode
    Get
      ' Returns Nothing when no document is loaded. Each read builds a new node whose single
      ' representation wraps the current document.
      Dim oNode As CscDocNode = Nothing
      If m_oXDoc IsNot Nothing Then
        oNode = New CscDocNodeClass()
        Dim oRepr As CscXDocNode = New CscXDocNodeClass()
        oRepr.XDoc = m_oXDoc
        oNode.Representations.Append(oRepr)
      End If
      Return oNode
    End Get
  End Property

  Public Sub DisplayDocument(ByVal XDoc As Galtarix.Cascade.XDoc.CscXDocument)
    If m_bFieldGroupsInitialized = False Then Throw New Exception("ctlDocEditor must be initialized with project settings before displaying documents. Please call 'InitializeDocEditor' first!")
    ' Results from an earlier document are dropped before the new one is loaded.
    m_oXDocFields = Nothing
    m_oExtrFields = Nothing
    SetDocument(XDoc)
    ' m_oXDoc is checked after SetDocument has run, so a failed or empty load takes the reset
    ' branch.
    If m_oXDoc IsNot Nothing Then
      Me.MpsViewer1.AllowSelection = True
      Me.MpsViewer1.AllowInsert = True
    Else
      ToolTip1.SetToolTip(Me.MpsViewer1, "")
      Me.MpsViewer1.Document = Nothing
      RaiseEvent DpiChanged(0, 0)
      Me.MpsViewer1.Zones.Clear()
      CtlFieldGroups1.ClearFieldValues()
      Me.MpsViewer1.AllowSelection = False
      Me.MpsViewer1.AllowInsert = False
    End If
  End Sub

  Public Sub DisplayResults(ByVal oXDocFields As XDocFields, ByVal oExtrFields As XDocFields) 'in step after extraction

    m_oXDocFields = oXDocFields
    m_oExtrFields = oExtrFields
    ' With extraction display on and extraction fields present, only extraction fields are shown.
    ' Otherwise XDoc fields are always shown, and extraction fields are shown first if they are
    ' present. For example, with the display flag off and both collections set, both show routines
    ' run.
    If m_ShowExtractionFields And m_oExtrFields IsNot Nothing Then
      ShowExtractionFields()
    Else
      If m_oExtrFields IsNot Nothing Then ShowExtractionFields()
      ShowXDocFields()
    End If
  End Sub

  Public Sub DisplayXDocFieldResults(ByVal oXDocFields As XDocFields)

    ' Only the XDoc collection is replaced, and m_oExtrFields keeps its previous value.
    m_oXDocFields = oXDocFields
    ShowXDocFields()
  End Sub

  Public Sub DisplayExtractionResults(ByVal oExtrFields As XDocFields)

    ' Only the extraction collection is replaced, and m_oXDocFields keeps its previous value.
    m_oExtrFields = oExtrFields
    ShowExtractionFields()
  End Sub

#End Region

End Class
