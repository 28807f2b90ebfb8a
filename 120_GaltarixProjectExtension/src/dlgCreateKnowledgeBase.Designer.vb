<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCreateKnowledgeBase
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chklbTrainingFolder As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkTypeAmounts As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeDates As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTypeOrder As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOwner As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnCreate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSelName As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtDescription As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPath As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents upbDocs As Infragistics.Win.UltraWinProgressBar.UltraProgressBar
    Friend WithEvents btnHelp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents chkCreateLicensedKB As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgCreateKnowledgeBase))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.chklbTrainingFolder = New System.Windows.Forms.CheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkTypeOrder = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeDates = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTypeAmounts = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtDescription = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOwner = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCreate = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.upbDocs = New Infragistics.Win.UltraWinProgressBar.UltraProgressBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPath = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSelName = New Infragistics.Win.Misc.UltraButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.btnHelp = New Infragistics.Win.Misc.UltraButton()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.chkCreateLicensedKB = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optKBAlgo = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPath, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.optKBAlgo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chklbTrainingFolder
        '
        resources.ApplyResources(Me.chklbTrainingFolder, "chklbTrainingFolder")
        Me.chklbTrainingFolder.Name = "chklbTrainingFolder"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkTypeOrder)
        Me.GroupBox1.Controls.Add(Me.chkTypeDates)
        Me.GroupBox1.Controls.Add(Me.chkTypeAmounts)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkTypeOrder
        '
        resources.ApplyResources(Me.chkTypeOrder, "chkTypeOrder")
        Me.chkTypeOrder.Name = "chkTypeOrder"
        '
        'chkTypeDates
        '
        resources.ApplyResources(Me.chkTypeDates, "chkTypeDates")
        Me.chkTypeDates.Name = "chkTypeDates"
        '
        'chkTypeAmounts
        '
        resources.ApplyResources(Me.chkTypeAmounts, "chkTypeAmounts")
        Me.chkTypeAmounts.Name = "chkTypeAmounts"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDescription)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtOwner)
        Me.GroupBox2.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'txtDescription
        '
        resources.ApplyResources(Me.txtDescription, "txtDescription")
        Me.txtDescription.Name = "txtDescription"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.Name = "txtName"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtOwner
        '
        resources.ApplyResources(Me.txtOwner, "txtOwner")
        Me.txtOwner.Name = "txtOwner"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'btnCreate
        '
        resources.ApplyResources(Me.btnCreate, "btnCreate")
        Me.btnCreate.Name = "btnCreate"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'upbDocs
        '
        resources.ApplyResources(Me.upbDocs, "upbDocs")
        Me.upbDocs.Name = "upbDocs"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'txtPath
        '
        resources.ApplyResources(Me.txtPath, "txtPath")
        Me.txtPath.Name = "txtPath"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        '
        'btnSelName
        '
        Appearance1.Image = 0
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance1.ImageVAlign = Infragistics.Win.VAlign.Top
        Me.btnSelName.Appearance = Appearance1
        Me.btnSelName.ImageList = Me.ImageList1
        resources.ApplyResources(Me.btnSelName, "btnSelName")
        Me.btnSelName.Name = "btnSelName"
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnHelp.Appearance = Appearance2
        Me.btnHelp.Name = "btnHelp"
        '
        'lblInfo
        '
        resources.ApplyResources(Me.lblInfo, "lblInfo")
        Me.lblInfo.Name = "lblInfo"
        '
        'chkCreateLicensedKB
        '
        resources.ApplyResources(Me.chkCreateLicensedKB, "chkCreateLicensedKB")
        Me.chkCreateLicensedKB.Name = "chkCreateLicensedKB"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optKBAlgo)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'optKBAlgo
        '
        Me.optKBAlgo.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optKBAlgo.CheckedIndex = 0
        ValueListItem1.DataValue = "Default Item"
        ValueListItem2.DataValue = "ValueListItem1"
        Me.optKBAlgo.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optKBAlgo.ItemSpacingHorizontal = 8
        Me.optKBAlgo.ItemSpacingVertical = 8
        resources.ApplyResources(Me.optKBAlgo, "optKBAlgo")
        Me.optKBAlgo.Name = "optKBAlgo"
        Me.optKBAlgo.TextIndentation = 8
        '
        'dlgCreateKnowledgeBase
        '
        Me.AcceptButton = Me.btnCreate
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.chkCreateLicensedKB)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnSelName)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.upbDocs)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chklbTrainingFolder)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCreateKnowledgeBase"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPath, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.optKBAlgo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optKBAlgo As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
