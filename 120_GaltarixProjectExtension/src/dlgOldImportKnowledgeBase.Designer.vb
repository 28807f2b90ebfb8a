<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOldImportKnowledgeBase
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgOldImportKnowledgeBase))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lviewKnowledgeBases = New System.Windows.Forms.ListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLicense = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDateCreated = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colNumSamples = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colKBType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOwner = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnBrowse = New Infragistics.Win.Misc.UltraButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lviewSelKBs = New System.Windows.Forms.ListView()
        Me.colName2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLicense2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDateCreated2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSampleCount = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colKBType2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOwner2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnSelect = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'lviewKnowledgeBases
        '
        Me.lviewKnowledgeBases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colLicense, Me.colDateCreated, Me.colNumSamples, Me.colKBType, Me.colOwner})
        Me.lviewKnowledgeBases.HideSelection = False
        Me.lviewKnowledgeBases.Items.AddRange(New System.Windows.Forms.ListViewItem() {CType(resources.GetObject("lviewKnowledgeBases.Items"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lviewKnowledgeBases.Items1"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lviewKnowledgeBases.Items2"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lviewKnowledgeBases.Items3"), System.Windows.Forms.ListViewItem)})
        Me.lviewKnowledgeBases.LargeImageList = Me.ImageList1
        resources.ApplyResources(Me.lviewKnowledgeBases, "lviewKnowledgeBases")
        Me.lviewKnowledgeBases.MultiSelect = False
        Me.lviewKnowledgeBases.Name = "lviewKnowledgeBases"
        Me.lviewKnowledgeBases.SmallImageList = Me.ImageList1
        Me.lviewKnowledgeBases.UseCompatibleStateImageBehavior = False
        Me.lviewKnowledgeBases.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        resources.ApplyResources(Me.colName, "colName")
        '
        'colLicense
        '
        resources.ApplyResources(Me.colLicense, "colLicense")
        '
        'colDateCreated
        '
        resources.ApplyResources(Me.colDateCreated, "colDateCreated")
        '
        'colNumSamples
        '
        resources.ApplyResources(Me.colNumSamples, "colNumSamples")
        '
        'colKBType
        '
        resources.ApplyResources(Me.colKBType, "colKBType")
        '
        'colOwner
        '
        resources.ApplyResources(Me.colOwner, "colOwner")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Name = "btnBrowse"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lviewSelKBs
        '
        Me.lviewSelKBs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName2, Me.colLicense2, Me.colDateCreated2, Me.colSampleCount, Me.colKBType2, Me.colOwner2})
        Me.lviewSelKBs.HideSelection = False
        Me.lviewSelKBs.Items.AddRange(New System.Windows.Forms.ListViewItem() {CType(resources.GetObject("lviewSelKBs.Items"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lviewSelKBs.Items1"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lviewSelKBs.Items2"), System.Windows.Forms.ListViewItem), CType(resources.GetObject("lviewSelKBs.Items3"), System.Windows.Forms.ListViewItem)})
        Me.lviewSelKBs.LargeImageList = Me.ImageList1
        resources.ApplyResources(Me.lviewSelKBs, "lviewSelKBs")
        Me.lviewSelKBs.MultiSelect = False
        Me.lviewSelKBs.Name = "lviewSelKBs"
        Me.lviewSelKBs.SmallImageList = Me.ImageList1
        Me.lviewSelKBs.UseCompatibleStateImageBehavior = False
        Me.lviewSelKBs.View = System.Windows.Forms.View.Details
        '
        'colName2
        '
        resources.ApplyResources(Me.colName2, "colName2")
        '
        'colLicense2
        '
        resources.ApplyResources(Me.colLicense2, "colLicense2")
        '
        'colDateCreated2
        '
        resources.ApplyResources(Me.colDateCreated2, "colDateCreated2")
        '
        'colSampleCount
        '
        resources.ApplyResources(Me.colSampleCount, "colSampleCount")
        '
        'colKBType2
        '
        resources.ApplyResources(Me.colKBType2, "colKBType2")
        '
        'colOwner2
        '
        resources.ApplyResources(Me.colOwner2, "colOwner2")
        '
        'btnSelect
        '
        resources.ApplyResources(Me.btnSelect, "btnSelect")
        Me.btnSelect.Name = "btnSelect"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Me.btnImport.Name = "btnImport"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.Help_16_256
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        Appearance2.ForceApplyResources = "FontData|"
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'dlgOldImportKnowledgeBase
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.lviewSelKBs)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lviewKnowledgeBases)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOldImportKnowledgeBase"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lviewKnowledgeBases As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnBrowse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSelect As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDateCreated As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNumSamples As System.Windows.Forms.ColumnHeader
    Friend WithEvents colKBType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOwner As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDateCreated2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSampleCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents colKBType2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOwner2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lviewSelKBs As System.Windows.Forms.ListView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents colLicense As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLicense2 As System.Windows.Forms.ColumnHeader
End Class
