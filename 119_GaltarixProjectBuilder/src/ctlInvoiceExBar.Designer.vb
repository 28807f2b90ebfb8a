Partial Class ctlInvoiceExBar
    Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	Friend WithEvents uebInvoice As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraExplorerBarItemNewTemplate As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim AppearanceNewTemplate As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItemShowScript As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim AppearanceShowScript As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItemProperties As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim AppearanceProperties As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItemDefineValForm As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim AppearanceDefineValForm As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItemDeleteValForm As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem
        Dim AppearanceDeleteValForm As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraExplorerBarItemTemplates As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem 
        Dim UltraExplorerBarItemKBs As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem 
        Dim UltraExplorerBarItemSampleDocs As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem 
        Dim AppearanceDetailsItems As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.Resources.ResourceManager
        Dim UltraExplorerBarGroupTasks As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
        Dim UltraExplorerBarGroupDetails As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
	Me.uebInvoice = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar
	Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
	CType(Me.uebInvoice,System.ComponentModel.ISupportInitialize).BeginInit
	Me.SuspendLayout
	'
	'uebInvoice
	'
	Me.uebInvoice.Dock = System.Windows.Forms.DockStyle.Fill
	UltraExplorerBarItemNewTemplate.Key = "New Template"
	AppearanceNewTemplate.Image = 0
	UltraExplorerBarItemNewTemplate.Settings.AppearancesSmall.Appearance = AppearanceNewTemplate
	UltraExplorerBarItemNewTemplate.Text = "New Template"
	UltraExplorerBarItemShowScript.Key = "Show Script"
	AppearanceShowScript.Image = 1
	UltraExplorerBarItemShowScript.Settings.AppearancesSmall.Appearance = AppearanceShowScript
	UltraExplorerBarItemShowScript.Text = "Show Script"
	UltraExplorerBarItemProperties.Key = "Properties"
	AppearanceProperties.Image = 2
	UltraExplorerBarItemProperties.Settings.AppearancesSmall.Appearance = AppearanceProperties
	UltraExplorerBarItemProperties.Text = "Properties"
	UltraExplorerBarItemDefineValForm.Key = "Define Validation Form"
	AppearanceDefineValForm.Image = 3
	UltraExplorerBarItemDefineValForm.Settings.AppearancesSmall.Appearance = AppearanceDefineValForm
	UltraExplorerBarItemDefineValForm.Text = "Define Validation Form"
	UltraExplorerBarItemDeleteValForm.Key = "Delete Validation Form"
	AppearanceDeleteValForm.Image = 4
	UltraExplorerBarItemDeleteValForm.Settings.AppearancesSmall.Appearance = AppearanceDeleteValForm
	UltraExplorerBarItemDeleteValForm.Text = "Delete Validation Form"
	UltraExplorerBarGroupTasks.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItemNewTemplate, UltraExplorerBarItemShowScript, UltraExplorerBarItemProperties, UltraExplorerBarItemDefineValForm, UltraExplorerBarItemDeleteValForm})
	UltraExplorerBarGroupTasks.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
	UltraExplorerBarGroupTasks.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
	UltraExplorerBarGroupTasks.Key = "Tasks"
	UltraExplorerBarGroupTasks.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
	UltraExplorerBarGroupTasks.Settings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
	UltraExplorerBarGroupTasks.Text = "Tasks"
	UltraExplorerBarItemTemplates = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
	UltraExplorerBarItemTemplates.Key = "Templates"
	UltraExplorerBarItemTemplates.Text = "12 Templates"
	UltraExplorerBarItemKBs = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
	UltraExplorerBarItemKBs.Key = "KnowledgeBases"
	UltraExplorerBarItemKBs.Text = "5 Knowledge Bases"
	UltraExplorerBarItemSampleDocs = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
	UltraExplorerBarItemSampleDocs.Key = "SampleDocs"
	UltraExplorerBarItemSampleDocs.Text = "256 Sample Documents"
	UltraExplorerBarGroupDetails.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItemTemplates, UltraExplorerBarItemKBs, UltraExplorerBarItemSampleDocs})
	UltraExplorerBarGroupDetails.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
	UltraExplorerBarGroupDetails.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
	UltraExplorerBarGroupDetails.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
	AppearanceDetailsItems.ForeColor = System.Drawing.Color.Black
	UltraExplorerBarGroupDetails.ItemSettings.AppearancesSmall.Appearance = AppearanceDetailsItems
	UltraExplorerBarGroupDetails.ItemSettings.HotTracking = Infragistics.Win.DefaultableBoolean.[False]
	UltraExplorerBarGroupDetails.ItemSettings.Indent = -20
	UltraExplorerBarGroupDetails.ItemSettings.UseDefaultImage = Infragistics.Win.DefaultableBoolean.[False]
	UltraExplorerBarGroupDetails.Key = "Details"
	UltraExplorerBarGroupDetails.Settings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
	UltraExplorerBarGroupDetails.Settings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
	UltraExplorerBarGroupDetails.Text = "Details"
	Me.uebInvoice.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroupTasks, UltraExplorerBarGroupDetails})
	Me.uebInvoice.ImageListLarge = Me.ImageList1
	Me.uebInvoice.ImageListSmall = Me.ImageList1
	Me.uebInvoice.ItemSettings.AllowDragCopy = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
	Me.uebInvoice.ItemSettings.AllowDragMove = Infragistics.Win.UltraWinExplorerBar.ItemDragStyle.None
	Me.uebInvoice.Location = New System.Drawing.Point(0, 0)
	Me.uebInvoice.Name = "uebInvoice"
	Me.uebInvoice.ShowDefaultContextMenu = False
	Me.uebInvoice.Size = New System.Drawing.Size(192, 316)
	Me.uebInvoice.TabIndex = 0
	'
	'ImageList1
	'
	Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
	resources = New System.Resources.ResourceManager(GetType(ctlInvoiceExBar))
	Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"),System.Windows.Forms.ImageListStreamer)
	Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
	'
	'ctlInvoiceExBar
	'
	Me.Controls.Add(Me.uebInvoice)
	Me.Name = "ctlInvoiceExBar"
	Me.Size = New System.Drawing.Size(192, 316)
	CType(Me.uebInvoice,System.ComponentModel.ISupportInitialize).EndInit
	Me.ResumeLayout(False)

End Sub

End Class
