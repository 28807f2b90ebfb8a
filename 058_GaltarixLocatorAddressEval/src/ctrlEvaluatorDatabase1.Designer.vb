<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrlEvaluatorDatabase1
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkFirstLineHasCaption As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtDelChars As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAdditionalDel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFieldDelimiter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkConvToLCase As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtReplace As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnModify As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDeleteSub As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAddSub As Infragistics.Win.Misc.UltraButton
    Friend WithEvents MpsSubPairList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents MpsSubPairList_Panel As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctrlEvaluatorDatabase1))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.GroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkFirstLineHasCaption = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtDelChars = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAdditionalDel = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtFieldDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkConvToLCase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtReplace = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnModify = New Infragistics.Win.Misc.UltraButton
        Me.btnDeleteSub = New Infragistics.Win.Misc.UltraButton
        Me.btnAddSub = New Infragistics.Win.Misc.UltraButton
        Me.MpsSubPairList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox
        Me.MpsSubPairList_Panel = New System.Windows.Forms.Panel
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MpsSubPairList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.MpsSubPairList_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = resources.GetString("GroupBox1.AccessibleDescription")
        Me.GroupBox1.AccessibleName = resources.GetString("GroupBox1.AccessibleName")
        Me.GroupBox1.Anchor = CType(resources.GetObject("GroupBox1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackgroundImage = CType(resources.GetObject("GroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.GroupBox1.Controls.Add(Me.chkFirstLineHasCaption)
        Me.GroupBox1.Controls.Add(Me.txtDelChars)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtAdditionalDel)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtFieldDelimiter)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.chkConvToLCase)
        Me.GroupBox1.Dock = CType(resources.GetObject("GroupBox1.Dock"), System.Windows.Forms.DockStyle)
        Me.GroupBox1.Enabled = CType(resources.GetObject("GroupBox1.Enabled"), Boolean)
        Me.GroupBox1.Font = CType(resources.GetObject("GroupBox1.Font"), System.Drawing.Font)
        Me.GroupBox1.ImeMode = CType(resources.GetObject("GroupBox1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.GroupBox1.Location = CType(resources.GetObject("GroupBox1.Location"), System.Drawing.Point)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = CType(resources.GetObject("GroupBox1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.GroupBox1.Size = CType(resources.GetObject("GroupBox1.Size"), System.Drawing.Size)
        Me.GroupBox1.SupportThemes = False
        Me.GroupBox1.TabIndex = CType(resources.GetObject("GroupBox1.TabIndex"), Integer)
        Me.GroupBox1.Text = resources.GetString("GroupBox1.Text")
        Me.GroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.GroupBox1.Visible = CType(resources.GetObject("GroupBox1.Visible"), Boolean)
        '
        'chkFirstLineHasCaption
        '
        Me.chkFirstLineHasCaption.AccessibleDescription = resources.GetString("chkFirstLineHasCaption.AccessibleDescription")
        Me.chkFirstLineHasCaption.AccessibleName = resources.GetString("chkFirstLineHasCaption.AccessibleName")
        Me.chkFirstLineHasCaption.Anchor = CType(resources.GetObject("chkFirstLineHasCaption.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkFirstLineHasCaption.BackColor = System.Drawing.Color.Transparent
        Me.chkFirstLineHasCaption.BackgroundImage = CType(resources.GetObject("chkFirstLineHasCaption.BackgroundImage"), System.Drawing.Image)
        Me.chkFirstLineHasCaption.Dock = CType(resources.GetObject("chkFirstLineHasCaption.Dock"), System.Windows.Forms.DockStyle)
        Me.chkFirstLineHasCaption.Enabled = CType(resources.GetObject("chkFirstLineHasCaption.Enabled"), Boolean)
        Me.chkFirstLineHasCaption.Font = CType(resources.GetObject("chkFirstLineHasCaption.Font"), System.Drawing.Font)
        Me.chkFirstLineHasCaption.ImeMode = CType(resources.GetObject("chkFirstLineHasCaption.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkFirstLineHasCaption.Location = CType(resources.GetObject("chkFirstLineHasCaption.Location"), System.Drawing.Point)
        Me.chkFirstLineHasCaption.Name = "chkFirstLineHasCaption"
        Me.chkFirstLineHasCaption.RightToLeft = CType(resources.GetObject("chkFirstLineHasCaption.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkFirstLineHasCaption.Size = CType(resources.GetObject("chkFirstLineHasCaption.Size"), System.Drawing.Size)
        Me.chkFirstLineHasCaption.TabIndex = CType(resources.GetObject("chkFirstLineHasCaption.TabIndex"), Integer)
        Me.chkFirstLineHasCaption.Text = resources.GetString("chkFirstLineHasCaption.Text")
        Me.chkFirstLineHasCaption.Visible = CType(resources.GetObject("chkFirstLineHasCaption.Visible"), Boolean)
        '
        'txtDelChars
        '
        Me.txtDelChars.AccessibleDescription = resources.GetString("txtDelChars.AccessibleDescription")
        Me.txtDelChars.AccessibleName = resources.GetString("txtDelChars.AccessibleName")
        Me.txtDelChars.Anchor = CType(resources.GetObject("txtDelChars.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtDelChars.AutoSize = False
        Me.txtDelChars.BackgroundImage = CType(resources.GetObject("txtDelChars.BackgroundImage"), System.Drawing.Image)
        Me.txtDelChars.Dock = CType(resources.GetObject("txtDelChars.Dock"), System.Windows.Forms.DockStyle)
        Me.txtDelChars.Enabled = CType(resources.GetObject("txtDelChars.Enabled"), Boolean)
        Me.txtDelChars.Font = CType(resources.GetObject("txtDelChars.Font"), System.Drawing.Font)
        Me.txtDelChars.ImeMode = CType(resources.GetObject("txtDelChars.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtDelChars.Location = CType(resources.GetObject("txtDelChars.Location"), System.Drawing.Point)
        Me.txtDelChars.Name = "txtDelChars"
        Me.txtDelChars.RightToLeft = CType(resources.GetObject("txtDelChars.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtDelChars.Size = CType(resources.GetObject("txtDelChars.Size"), System.Drawing.Size)
        Me.txtDelChars.TabIndex = CType(resources.GetObject("txtDelChars.TabIndex"), Integer)
        Me.txtDelChars.Text = resources.GetString("txtDelChars.Text")
        Me.txtDelChars.Visible = CType(resources.GetObject("txtDelChars.Visible"), Boolean)
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = resources.GetString("Label4.AccessibleDescription")
        Me.Label4.AccessibleName = resources.GetString("Label4.AccessibleName")
        Me.Label4.Anchor = CType(resources.GetObject("Label4.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = CType(resources.GetObject("Label4.AutoSize"), Boolean)
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Dock = CType(resources.GetObject("Label4.Dock"), System.Windows.Forms.DockStyle)
        Me.Label4.Enabled = CType(resources.GetObject("Label4.Enabled"), Boolean)
        Me.Label4.Font = CType(resources.GetObject("Label4.Font"), System.Drawing.Font)
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.ImageAlign = CType(resources.GetObject("Label4.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label4.ImageIndex = CType(resources.GetObject("Label4.ImageIndex"), Integer)
        Me.Label4.ImeMode = CType(resources.GetObject("Label4.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label4.Location = CType(resources.GetObject("Label4.Location"), System.Drawing.Point)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = CType(resources.GetObject("Label4.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label4.Size = CType(resources.GetObject("Label4.Size"), System.Drawing.Size)
        Me.Label4.TabIndex = CType(resources.GetObject("Label4.TabIndex"), Integer)
        Me.Label4.Text = resources.GetString("Label4.Text")
        Me.Label4.TextAlign = CType(resources.GetObject("Label4.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label4.Visible = CType(resources.GetObject("Label4.Visible"), Boolean)
        '
        'txtAdditionalDel
        '
        Me.txtAdditionalDel.AccessibleDescription = resources.GetString("txtAdditionalDel.AccessibleDescription")
        Me.txtAdditionalDel.AccessibleName = resources.GetString("txtAdditionalDel.AccessibleName")
        Me.txtAdditionalDel.Anchor = CType(resources.GetObject("txtAdditionalDel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtAdditionalDel.AutoSize = False
        Me.txtAdditionalDel.BackgroundImage = CType(resources.GetObject("txtAdditionalDel.BackgroundImage"), System.Drawing.Image)
        Me.txtAdditionalDel.Dock = CType(resources.GetObject("txtAdditionalDel.Dock"), System.Windows.Forms.DockStyle)
        Me.txtAdditionalDel.Enabled = CType(resources.GetObject("txtAdditionalDel.Enabled"), Boolean)
        Me.txtAdditionalDel.Font = CType(resources.GetObject("txtAdditionalDel.Font"), System.Drawing.Font)
        Me.txtAdditionalDel.ImeMode = CType(resources.GetObject("txtAdditionalDel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtAdditionalDel.Location = CType(resources.GetObject("txtAdditionalDel.Location"), System.Drawing.Point)
        Me.txtAdditionalDel.Name = "txtAdditionalDel"
        Me.txtAdditionalDel.RightToLeft = CType(resources.GetObject("txtAdditionalDel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtAdditionalDel.Size = CType(resources.GetObject("txtAdditionalDel.Size"), System.Drawing.Size)
        Me.txtAdditionalDel.TabIndex = CType(resources.GetObject("txtAdditionalDel.TabIndex"), Integer)
        Me.txtAdditionalDel.Text = resources.GetString("txtAdditionalDel.Text")
        Me.txtAdditionalDel.Visible = CType(resources.GetObject("txtAdditionalDel.Visible"), Boolean)
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = resources.GetString("Label3.AccessibleDescription")
        Me.Label3.AccessibleName = resources.GetString("Label3.AccessibleName")
        Me.Label3.Anchor = CType(resources.GetObject("Label3.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = CType(resources.GetObject("Label3.AutoSize"), Boolean)
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Dock = CType(resources.GetObject("Label3.Dock"), System.Windows.Forms.DockStyle)
        Me.Label3.Enabled = CType(resources.GetObject("Label3.Enabled"), Boolean)
        Me.Label3.Font = CType(resources.GetObject("Label3.Font"), System.Drawing.Font)
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.ImageAlign = CType(resources.GetObject("Label3.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label3.ImageIndex = CType(resources.GetObject("Label3.ImageIndex"), Integer)
        Me.Label3.ImeMode = CType(resources.GetObject("Label3.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label3.Location = CType(resources.GetObject("Label3.Location"), System.Drawing.Point)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = CType(resources.GetObject("Label3.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label3.Size = CType(resources.GetObject("Label3.Size"), System.Drawing.Size)
        Me.Label3.TabIndex = CType(resources.GetObject("Label3.TabIndex"), Integer)
        Me.Label3.Text = resources.GetString("Label3.Text")
        Me.Label3.TextAlign = CType(resources.GetObject("Label3.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label3.Visible = CType(resources.GetObject("Label3.Visible"), Boolean)
        '
        'txtFieldDelimiter
        '
        Me.txtFieldDelimiter.AccessibleDescription = resources.GetString("txtFieldDelimiter.AccessibleDescription")
        Me.txtFieldDelimiter.AccessibleName = resources.GetString("txtFieldDelimiter.AccessibleName")
        Me.txtFieldDelimiter.Anchor = CType(resources.GetObject("txtFieldDelimiter.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtFieldDelimiter.AutoSize = False
        Me.txtFieldDelimiter.BackgroundImage = CType(resources.GetObject("txtFieldDelimiter.BackgroundImage"), System.Drawing.Image)
        Me.txtFieldDelimiter.Dock = CType(resources.GetObject("txtFieldDelimiter.Dock"), System.Windows.Forms.DockStyle)
        Me.txtFieldDelimiter.Enabled = CType(resources.GetObject("txtFieldDelimiter.Enabled"), Boolean)
        Me.txtFieldDelimiter.Font = CType(resources.GetObject("txtFieldDelimiter.Font"), System.Drawing.Font)
        Me.txtFieldDelimiter.ImeMode = CType(resources.GetObject("txtFieldDelimiter.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtFieldDelimiter.Location = CType(resources.GetObject("txtFieldDelimiter.Location"), System.Drawing.Point)
        Me.txtFieldDelimiter.Name = "txtFieldDelimiter"
        Me.txtFieldDelimiter.RightToLeft = CType(resources.GetObject("txtFieldDelimiter.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtFieldDelimiter.Size = CType(resources.GetObject("txtFieldDelimiter.Size"), System.Drawing.Size)
        Me.txtFieldDelimiter.TabIndex = CType(resources.GetObject("txtFieldDelimiter.TabIndex"), Integer)
        Me.txtFieldDelimiter.Text = resources.GetString("txtFieldDelimiter.Text")
        Me.txtFieldDelimiter.Visible = CType(resources.GetObject("txtFieldDelimiter.Visible"), Boolean)
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = resources.GetString("Label2.AccessibleDescription")
        Me.Label2.AccessibleName = resources.GetString("Label2.AccessibleName")
        Me.Label2.Anchor = CType(resources.GetObject("Label2.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = CType(resources.GetObject("Label2.AutoSize"), Boolean)
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Dock = CType(resources.GetObject("Label2.Dock"), System.Windows.Forms.DockStyle)
        Me.Label2.Enabled = CType(resources.GetObject("Label2.Enabled"), Boolean)
        Me.Label2.Font = CType(resources.GetObject("Label2.Font"), System.Drawing.Font)
        Me.Label2.Image = CType(resources.GetObject("Label2.Image"), System.Drawing.Image)
        Me.Label2.ImageAlign = CType(resources.GetObject("Label2.ImageAlign"), System.Drawing.ContentAlignment)
        Me.Label2.ImageIndex = CType(resources.GetObject("Label2.ImageIndex"), Integer)
        Me.Label2.ImeMode = CType(resources.GetObject("Label2.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Label2.Location = CType(resources.GetObject("Label2.Location"), System.Drawing.Point)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = CType(resources.GetObject("Label2.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Label2.Size = CType(resources.GetObject("Label2.Size"), System.Drawing.Size)
        Me.Label2.TabIndex = CType(resources.GetObject("Label2.TabIndex"), Integer)
        Me.Label2.Text = resources.GetString("Label2.Text")
        Me.Label2.TextAlign = CType(resources.GetObject("Label2.TextAlign"), System.Drawing.ContentAlignment)
        Me.Label2.Visible = CType(resources.GetObject("Label2.Visible"), Boolean)
        '
        'chkConvToLCase
        '
        Me.chkConvToLCase.AccessibleDescription = resources.GetString("chkConvToLCase.AccessibleDescription")
        Me.chkConvToLCase.AccessibleName = resources.GetString("chkConvToLCase.AccessibleName")
        Me.chkConvToLCase.Anchor = CType(resources.GetObject("chkConvToLCase.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.chkConvToLCase.BackColor = System.Drawing.Color.Transparent
        Me.chkConvToLCase.BackgroundImage = CType(resources.GetObject("chkConvToLCase.BackgroundImage"), System.Drawing.Image)
        Me.chkConvToLCase.Dock = CType(resources.GetObject("chkConvToLCase.Dock"), System.Windows.Forms.DockStyle)
        Me.chkConvToLCase.Enabled = CType(resources.GetObject("chkConvToLCase.Enabled"), Boolean)
        Me.chkConvToLCase.Font = CType(resources.GetObject("chkConvToLCase.Font"), System.Drawing.Font)
        Me.chkConvToLCase.ImeMode = CType(resources.GetObject("chkConvToLCase.ImeMode"), System.Windows.Forms.ImeMode)
        Me.chkConvToLCase.Location = CType(resources.GetObject("chkConvToLCase.Location"), System.Drawing.Point)
        Me.chkConvToLCase.Name = "chkConvToLCase"
        Me.chkConvToLCase.RightToLeft = CType(resources.GetObject("chkConvToLCase.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.chkConvToLCase.Size = CType(resources.GetObject("chkConvToLCase.Size"), System.Drawing.Size)
        Me.chkConvToLCase.TabIndex = CType(resources.GetObject("chkConvToLCase.TabIndex"), Integer)
        Me.chkConvToLCase.Text = resources.GetString("chkConvToLCase.Text")
        Me.chkConvToLCase.Visible = CType(resources.GetObject("chkConvToLCase.Visible"), Boolean)
        '
        'txtReplace
        '
        Me.txtReplace.AccessibleDescription = resources.GetString("txtReplace.AccessibleDescription")
        Me.txtReplace.AccessibleName = resources.GetString("txtReplace.AccessibleName")
        Me.txtReplace.Anchor = CType(resources.GetObject("txtReplace.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtReplace.AutoSize = False
        Me.txtReplace.BackgroundImage = CType(resources.GetObject("txtReplace.BackgroundImage"), System.Drawing.Image)
        Me.txtReplace.Dock = CType(resources.GetObject("txtReplace.Dock"), System.Windows.Forms.DockStyle)
        Me.txtReplace.Enabled = CType(resources.GetObject("txtReplace.Enabled"), Boolean)
        Me.txtReplace.Font = CType(resources.GetObject("txtReplace.Font"), System.Drawing.Font)
        Me.txtReplace.ImeMode = CType(resources.GetObject("txtReplace.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtReplace.Location = CType(resources.GetObject("txtReplace.Location"), System.Drawing.Point)
        Me.txtReplace.Name = "txtReplace"
        Me.txtReplace.RightToLeft = CType(resources.GetObject("txtReplace.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtReplace.Size = CType(resources.GetObject("txtReplace.Size"), System.Drawing.Size)
        Me.txtReplace.TabIndex = CType(resources.GetObject("txtReplace.TabIndex"), Integer)
        Me.txtReplace.Text = resources.GetString("txtReplace.Text")
        Me.txtReplace.Visible = CType(resources.GetObject("txtReplace.Visible"), Boolean)
        '
        'txtSearch
        '
        Me.txtSearch.AccessibleDescription = resources.GetString("txtSearch.AccessibleDescription")
        Me.txtSearch.AccessibleName = resources.GetString("txtSearch.AccessibleName")
        Me.txtSearch.Anchor = CType(resources.GetObject("txtSearch.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.txtSearch.AutoSize = False
        Me.txtSearch.BackgroundImage = CType(resources.GetObject("txtSearch.BackgroundImage"), System.Drawing.Image)
        Me.txtSearch.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        Me.txtSearch.Dock = CType(resources.GetObject("txtSearch.Dock"), System.Windows.Forms.DockStyle)
        Me.txtSearch.Enabled = CType(resources.GetObject("txtSearch.Enabled"), Boolean)
        Me.txtSearch.Font = CType(resources.GetObject("txtSearch.Font"), System.Drawing.Font)
        Me.txtSearch.ImeMode = CType(resources.GetObject("txtSearch.ImeMode"), System.Windows.Forms.ImeMode)
        Me.txtSearch.Location = CType(resources.GetObject("txtSearch.Location"), System.Drawing.Point)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.RightToLeft = CType(resources.GetObject("txtSearch.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.txtSearch.Size = CType(resources.GetObject("txtSearch.Size"), System.Drawing.Size)
        Me.txtSearch.TabIndex = CType(resources.GetObject("txtSearch.TabIndex"), Integer)
        Me.txtSearch.Text = resources.GetString("txtSearch.Text")
        Me.txtSearch.Visible = CType(resources.GetObject("txtSearch.Visible"), Boolean)
        '
        'btnModify
        '
        Me.btnModify.AccessibleDescription = resources.GetString("btnModify.AccessibleDescription")
        Me.btnModify.AccessibleName = resources.GetString("btnModify.AccessibleName")
        Me.btnModify.Anchor = CType(resources.GetObject("btnModify.Anchor"), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        Me.btnModify.Appearance = Appearance1
        Me.btnModify.AutoSize = CType(resources.GetObject("btnModify.AutoSize"), Boolean)
        Me.btnModify.BackColor = System.Drawing.Color.Transparent
        Me.btnModify.BackgroundImage = CType(resources.GetObject("btnModify.BackgroundImage"), System.Drawing.Image)
        Me.btnModify.Dock = CType(resources.GetObject("btnModify.Dock"), System.Windows.Forms.DockStyle)
        Me.btnModify.Enabled = CType(resources.GetObject("btnModify.Enabled"), Boolean)
        Me.btnModify.Font = CType(resources.GetObject("btnModify.Font"), System.Drawing.Font)
        Me.btnModify.ImeMode = CType(resources.GetObject("btnModify.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnModify.Location = CType(resources.GetObject("btnModify.Location"), System.Drawing.Point)
        Me.btnModify.Name = "btnModify"
        Me.btnModify.RightToLeft = CType(resources.GetObject("btnModify.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnModify.Size = CType(resources.GetObject("btnModify.Size"), System.Drawing.Size)
        Me.btnModify.TabIndex = CType(resources.GetObject("btnModify.TabIndex"), Integer)
        Me.btnModify.Text = resources.GetString("btnModify.Text")
        Me.btnModify.Visible = CType(resources.GetObject("btnModify.Visible"), Boolean)
        '
        'btnDeleteSub
        '
        Me.btnDeleteSub.AccessibleDescription = resources.GetString("btnDeleteSub.AccessibleDescription")
        Me.btnDeleteSub.AccessibleName = resources.GetString("btnDeleteSub.AccessibleName")
        Me.btnDeleteSub.Anchor = CType(resources.GetObject("btnDeleteSub.Anchor"), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        Me.btnDeleteSub.Appearance = Appearance2
        Me.btnDeleteSub.AutoSize = CType(resources.GetObject("btnDeleteSub.AutoSize"), Boolean)
        Me.btnDeleteSub.BackColor = System.Drawing.Color.Transparent
        Me.btnDeleteSub.BackgroundImage = CType(resources.GetObject("btnDeleteSub.BackgroundImage"), System.Drawing.Image)
        Me.btnDeleteSub.Dock = CType(resources.GetObject("btnDeleteSub.Dock"), System.Windows.Forms.DockStyle)
        Me.btnDeleteSub.Enabled = CType(resources.GetObject("btnDeleteSub.Enabled"), Boolean)
        Me.btnDeleteSub.Font = CType(resources.GetObject("btnDeleteSub.Font"), System.Drawing.Font)
        Me.btnDeleteSub.ImeMode = CType(resources.GetObject("btnDeleteSub.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnDeleteSub.Location = CType(resources.GetObject("btnDeleteSub.Location"), System.Drawing.Point)
        Me.btnDeleteSub.Name = "btnDeleteSub"
        Me.btnDeleteSub.RightToLeft = CType(resources.GetObject("btnDeleteSub.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnDeleteSub.Size = CType(resources.GetObject("btnDeleteSub.Size"), System.Drawing.Size)
        Me.btnDeleteSub.TabIndex = CType(resources.GetObject("btnDeleteSub.TabIndex"), Integer)
        Me.btnDeleteSub.Text = resources.GetString("btnDeleteSub.Text")
        Me.btnDeleteSub.Visible = CType(resources.GetObject("btnDeleteSub.Visible"), Boolean)
        '
        'btnAddSub
        '
        Me.btnAddSub.AccessibleDescription = resources.GetString("btnAddSub.AccessibleDescription")
        Me.btnAddSub.AccessibleName = resources.GetString("btnAddSub.AccessibleName")
        Me.btnAddSub.Anchor = CType(resources.GetObject("btnAddSub.Anchor"), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        Me.btnAddSub.Appearance = Appearance3
        Me.btnAddSub.AutoSize = CType(resources.GetObject("btnAddSub.AutoSize"), Boolean)
        Me.btnAddSub.BackColor = System.Drawing.Color.Transparent
        Me.btnAddSub.BackgroundImage = CType(resources.GetObject("btnAddSub.BackgroundImage"), System.Drawing.Image)
        Me.btnAddSub.Dock = CType(resources.GetObject("btnAddSub.Dock"), System.Windows.Forms.DockStyle)
        Me.btnAddSub.Enabled = CType(resources.GetObject("btnAddSub.Enabled"), Boolean)
        Me.btnAddSub.Font = CType(resources.GetObject("btnAddSub.Font"), System.Drawing.Font)
        Me.btnAddSub.ImeMode = CType(resources.GetObject("btnAddSub.ImeMode"), System.Windows.Forms.ImeMode)
        Me.btnAddSub.Location = CType(resources.GetObject("btnAddSub.Location"), System.Drawing.Point)
        Me.btnAddSub.Name = "btnAddSub"
        Me.btnAddSub.RightToLeft = CType(resources.GetObject("btnAddSub.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.btnAddSub.Size = CType(resources.GetObject("btnAddSub.Size"), System.Drawing.Size)
        Me.btnAddSub.TabIndex = CType(resources.GetObject("btnAddSub.TabIndex"), Integer)
        Me.btnAddSub.Text = resources.GetString("btnAddSub.Text")
        Me.btnAddSub.Visible = CType(resources.GetObject("btnAddSub.Visible"), Boolean)
        '
        'MpsSubPairList
        '
        Me.MpsSubPairList.AccessibleDescription = resources.GetString("MpsSubPairList.AccessibleDescription")
        Me.MpsSubPairList.AccessibleName = resources.GetString("MpsSubPairList.AccessibleName")
        Me.MpsSubPairList.Anchor = CType(resources.GetObject("MpsSubPairList.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.MpsSubPairList.BackgroundImage = CType(resources.GetObject("MpsSubPairList.BackgroundImage"), System.Drawing.Image)
        Me.MpsSubPairList.ContainingControl = Me
        Me.MpsSubPairList.Dock = CType(resources.GetObject("MpsSubPairList.Dock"), System.Windows.Forms.DockStyle)
        Me.MpsSubPairList.ImeMode = CType(resources.GetObject("MpsSubPairList.ImeMode"), System.Windows.Forms.ImeMode)
        Me.MpsSubPairList.Location = CType(resources.GetObject("MpsSubPairList.Location"), System.Drawing.Point)
        Me.MpsSubPairList.Name = "MpsSubPairList"
        Me.MpsSubPairList.OcxState = CType(resources.GetObject("MpsSubPairList.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MpsSubPairList.RightToLeft = CType(resources.GetObject("MpsSubPairList.RightToLeft"), Boolean)
        Me.MpsSubPairList.Size = CType(resources.GetObject("MpsSubPairList.Size"), System.Drawing.Size)
        Me.MpsSubPairList.TabIndex = CType(resources.GetObject("MpsSubPairList.TabIndex"), Integer)
        Me.MpsSubPairList.Text = resources.GetString("MpsSubPairList.Text")
        Me.MpsSubPairList.Visible = CType(resources.GetObject("MpsSubPairList.Visible"), Boolean)
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.AccessibleDescription = resources.GetString("UltraGroupBox1.AccessibleDescription")
        Me.UltraGroupBox1.AccessibleName = resources.GetString("UltraGroupBox1.AccessibleName")
        Me.UltraGroupBox1.Anchor = CType(resources.GetObject("UltraGroupBox1.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.UltraGroupBox1.BackgroundImage = CType(resources.GetObject("UltraGroupBox1.BackgroundImage"), System.Drawing.Image)
        Me.UltraGroupBox1.Controls.Add(Me.MpsSubPairList_Panel)
        Me.UltraGroupBox1.Controls.Add(Me.txtSearch)
        Me.UltraGroupBox1.Controls.Add(Me.txtReplace)
        Me.UltraGroupBox1.Controls.Add(Me.btnAddSub)
        Me.UltraGroupBox1.Controls.Add(Me.btnModify)
        Me.UltraGroupBox1.Controls.Add(Me.btnDeleteSub)
        Me.UltraGroupBox1.Dock = CType(resources.GetObject("UltraGroupBox1.Dock"), System.Windows.Forms.DockStyle)
        Me.UltraGroupBox1.Enabled = CType(resources.GetObject("UltraGroupBox1.Enabled"), Boolean)
        Me.UltraGroupBox1.Font = CType(resources.GetObject("UltraGroupBox1.Font"), System.Drawing.Font)
        Me.UltraGroupBox1.ImeMode = CType(resources.GetObject("UltraGroupBox1.ImeMode"), System.Windows.Forms.ImeMode)
        Me.UltraGroupBox1.Location = CType(resources.GetObject("UltraGroupBox1.Location"), System.Drawing.Point)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.RightToLeft = CType(resources.GetObject("UltraGroupBox1.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.UltraGroupBox1.Size = CType(resources.GetObject("UltraGroupBox1.Size"), System.Drawing.Size)
        Me.UltraGroupBox1.SupportThemes = False
        Me.UltraGroupBox1.TabIndex = CType(resources.GetObject("UltraGroupBox1.TabIndex"), Integer)
        Me.UltraGroupBox1.Text = resources.GetString("UltraGroupBox1.Text")
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        Me.UltraGroupBox1.Visible = CType(resources.GetObject("UltraGroupBox1.Visible"), Boolean)
        '
        'MpsSubPairList_Panel
        '
        Me.MpsSubPairList_Panel.AccessibleDescription = resources.GetString("MpsSubPairList_Panel.AccessibleDescription")
        Me.MpsSubPairList_Panel.AccessibleName = resources.GetString("MpsSubPairList_Panel.AccessibleName")
        Me.MpsSubPairList_Panel.Anchor = CType(resources.GetObject("MpsSubPairList_Panel.Anchor"), System.Windows.Forms.AnchorStyles)
        Me.MpsSubPairList_Panel.AutoScroll = CType(resources.GetObject("MpsSubPairList_Panel.AutoScroll"), Boolean)
        Me.MpsSubPairList_Panel.AutoScrollMargin = CType(resources.GetObject("MpsSubPairList_Panel.AutoScrollMargin"), System.Drawing.Size)
        Me.MpsSubPairList_Panel.AutoScrollMinSize = CType(resources.GetObject("MpsSubPairList_Panel.AutoScrollMinSize"), System.Drawing.Size)
        Me.MpsSubPairList_Panel.BackgroundImage = CType(resources.GetObject("MpsSubPairList_Panel.BackgroundImage"), System.Drawing.Image)
        Me.MpsSubPairList_Panel.Controls.Add(Me.MpsSubPairList)
        Me.MpsSubPairList_Panel.Dock = CType(resources.GetObject("MpsSubPairList_Panel.Dock"), System.Windows.Forms.DockStyle)
        Me.MpsSubPairList_Panel.Enabled = CType(resources.GetObject("MpsSubPairList_Panel.Enabled"), Boolean)
        Me.MpsSubPairList_Panel.Font = CType(resources.GetObject("MpsSubPairList_Panel.Font"), System.Drawing.Font)
        Me.MpsSubPairList_Panel.ImeMode = CType(resources.GetObject("MpsSubPairList_Panel.ImeMode"), System.Windows.Forms.ImeMode)
        Me.MpsSubPairList_Panel.Location = CType(resources.GetObject("MpsSubPairList_Panel.Location"), System.Drawing.Point)
        Me.MpsSubPairList_Panel.Name = "MpsSubPairList_Panel"
        Me.MpsSubPairList_Panel.RightToLeft = CType(resources.GetObject("MpsSubPairList_Panel.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.MpsSubPairList_Panel.Size = CType(resources.GetObject("MpsSubPairList_Panel.Size"), System.Drawing.Size)
        Me.MpsSubPairList_Panel.TabIndex = CType(resources.GetObject("MpsSubPairList_Panel.TabIndex"), Integer)
        Me.MpsSubPairList_Panel.Text = resources.GetString("MpsSubPairList_Panel.Text")
        Me.MpsSubPairList_Panel.Visible = CType(resources.GetObject("MpsSubPairList_Panel.Visible"), Boolean)
        '
        'ctrlEvaluatorDatabase1
        '
        Me.AccessibleDescription = resources.GetString("$this.AccessibleDescription")
        Me.AccessibleName = resources.GetString("$this.AccessibleName")
        Me.AutoScroll = CType(resources.GetObject("$this.AutoScroll"), Boolean)
        Me.AutoScrollMargin = CType(resources.GetObject("$this.AutoScrollMargin"), System.Drawing.Size)
        Me.AutoScrollMinSize = CType(resources.GetObject("$this.AutoScrollMinSize"), System.Drawing.Size)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Enabled = CType(resources.GetObject("$this.Enabled"), Boolean)
        Me.Font = CType(resources.GetObject("$this.Font"), System.Drawing.Font)
        Me.ImeMode = CType(resources.GetObject("$this.ImeMode"), System.Windows.Forms.ImeMode)
        Me.Location = CType(resources.GetObject("$this.Location"), System.Drawing.Point)
        Me.Name = "ctrlEvaluatorDatabase1"
        Me.RightToLeft = CType(resources.GetObject("$this.RightToLeft"), System.Windows.Forms.RightToLeft)
        Me.Size = CType(resources.GetObject("$this.Size"), System.Drawing.Size)
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.txtDelChars, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdditionalDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFieldDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReplace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MpsSubPairList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.MpsSubPairList_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
