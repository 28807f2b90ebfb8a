<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlGeneral
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlGeneral))
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DBL_Column_Names = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label_DBL_grid = New System.Windows.Forms.Label()
        Me.cmbDBL_Vendor = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblDBDatabaseLocator = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label_Threshold_VATID = New System.Windows.Forms.Label()
        Me.numThreshold_VATID = New System.Windows.Forms.NumericUpDown()
        Me.numConfPenalty_VATID = New System.Windows.Forms.NumericUpDown()
        Me.numConfReward_VATID = New System.Windows.Forms.NumericUpDown()
        Me.Label_ConfPenalty_VATID = New System.Windows.Forms.Label()
        Me.c = New System.Windows.Forms.Label()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbTaxFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbFLTaxVat = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.UltraGroupBox4 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.DB_OwnAddress_Col_Names = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.Label_OwnAddress_grid = New System.Windows.Forms.Label()
        Me.cmbOwnAddressDB = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblOwnAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbIGLLoc = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox8 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.numConfPenalty_VendorID = New System.Windows.Forms.NumericUpDown()
        Me.numConfReward_VendorID = New System.Windows.Forms.NumericUpDown()
        Me.Label_ConfPenalty_VendorID = New System.Windows.Forms.Label()
        Me.Label_ConfReward_VendorID = New System.Windows.Forms.Label()
        Me.UltraToolTipManager = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.cmbSL_Input = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lbl_SLInput = New Infragistics.Win.Misc.UltraLabel()
        Me.cmbSLFormatter = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label_ConfReward_CC = New System.Windows.Forms.Label()
        Me.Label_ConfPenalty_CC = New System.Windows.Forms.Label()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label_Threshold_CC = New System.Windows.Forms.Label()
        Me.numThreshold_CC = New System.Windows.Forms.NumericUpDown()
        Me.numConfPenalty_CC = New System.Windows.Forms.NumericUpDown()
        Me.numConfReward_CC = New System.Windows.Forms.NumericUpDown()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.DBL_Column_Names, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDBL_Vendor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.numThreshold_VATID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfPenalty_VATID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfReward_VATID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTaxFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFLTaxVat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox4.SuspendLayout()
        CType(Me.DB_OwnAddress_Col_Names, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOwnAddressDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbIGLLoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox8.SuspendLayout()
        CType(Me.numConfPenalty_VendorID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfReward_VendorID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSL_Input, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSLFormatter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        CType(Me.numThreshold_CC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfPenalty_CC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfReward_CC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraGroupBox1
        '
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Controls.Add(Me.DBL_Column_Names)
        Me.UltraGroupBox1.Controls.Add(Me.Label_DBL_grid)
        Me.UltraGroupBox1.Controls.Add(Me.cmbDBL_Vendor)
        Me.UltraGroupBox1.Controls.Add(Me.lblDBDatabaseLocator)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.DoubleBorder
        '
        'DBL_Column_Names
        '
        resources.ApplyResources(Me.DBL_Column_Names, "DBL_Column_Names")
        Me.DBL_Column_Names.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.DBL_Column_Names.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
        Me.DBL_Column_Names.DisplayLayout.EmptyRowSettings.Style = Infragistics.Win.UltraWinGrid.EmptyRowStyle.FillWithDataCell
        Me.DBL_Column_Names.DisplayLayout.MaxRowScrollRegions = 1
        Me.DBL_Column_Names.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.DBL_Column_Names.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.DBL_Column_Names.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance13.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance13.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance13.FontData, "Appearance13.FontData")
        Appearance13.ForeColor = System.Drawing.Color.White
        Appearance13.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        resources.ApplyResources(Appearance13, "Appearance13")
        Appearance13.ForceApplyResources = "|FontData"
        Me.DBL_Column_Names.DisplayLayout.Override.HeaderAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance14.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance14.FontData, "Appearance14.FontData")
        resources.ApplyResources(Appearance14, "Appearance14")
        Appearance14.ForceApplyResources = "FontData|"
        Me.DBL_Column_Names.DisplayLayout.Override.RowSelectorAppearance = Appearance14
        Me.DBL_Column_Names.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree
        Me.DBL_Column_Names.DisplayLayout.Override.RowSizingArea = Infragistics.Win.UltraWinGrid.RowSizingArea.EntireRow
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance15.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance15.FontData, "Appearance15.FontData")
        resources.ApplyResources(Appearance15, "Appearance15")
        Appearance15.ForceApplyResources = "FontData|"
        Me.DBL_Column_Names.DisplayLayout.Override.SelectedRowAppearance = Appearance15
        Me.DBL_Column_Names.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DBL_Column_Names.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DBL_Column_Names.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DBL_Column_Names.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DBL_Column_Names.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DBL_Column_Names.Name = "DBL_Column_Names"
        Me.DBL_Column_Names.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
        Me.DBL_Column_Names.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label_DBL_grid
        '
        resources.ApplyResources(Me.Label_DBL_grid, "Label_DBL_grid")
        Me.Label_DBL_grid.BackColor = System.Drawing.Color.Transparent
        Me.Label_DBL_grid.Name = "Label_DBL_grid"
        '
        'cmbDBL_Vendor
        '
        resources.ApplyResources(Me.cmbDBL_Vendor, "cmbDBL_Vendor")
        Me.cmbDBL_Vendor.DropDownListWidth = -1
        Me.cmbDBL_Vendor.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbDBL_Vendor.LimitToList = True
        Me.cmbDBL_Vendor.Name = "cmbDBL_Vendor"
        Me.cmbDBL_Vendor.ShowOverflowIndicator = True
        '
        'lblDBDatabaseLocator
        '
        resources.ApplyResources(Me.lblDBDatabaseLocator, "lblDBDatabaseLocator")
        Me.lblDBDatabaseLocator.Name = "lblDBDatabaseLocator"
        '
        'UltraGroupBox2
        '
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Controls.Add(Me.Label_Threshold_VATID)
        Me.UltraGroupBox2.Controls.Add(Me.numThreshold_VATID)
        Me.UltraGroupBox2.Controls.Add(Me.numConfPenalty_VATID)
        Me.UltraGroupBox2.Controls.Add(Me.numConfReward_VATID)
        Me.UltraGroupBox2.Controls.Add(Me.Label_ConfPenalty_VATID)
        Me.UltraGroupBox2.Controls.Add(Me.c)
        Me.UltraGroupBox2.Controls.Add(Me.Label1)
        Me.UltraGroupBox2.Controls.Add(Me.cmbTaxFormatter)
        Me.UltraGroupBox2.Controls.Add(Me.Label4)
        Me.UltraGroupBox2.Controls.Add(Me.cmbFLTaxVat)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.DoubleBorder
        '
        'Label_Threshold_VATID
        '
        resources.ApplyResources(Me.Label_Threshold_VATID, "Label_Threshold_VATID")
        Me.Label_Threshold_VATID.Name = "Label_Threshold_VATID"
        '
        'numThreshold_VATID
        '
        resources.ApplyResources(Me.numThreshold_VATID, "numThreshold_VATID")
        Me.numThreshold_VATID.Name = "numThreshold_VATID"
        '
        'numConfPenalty_VATID
        '
        resources.ApplyResources(Me.numConfPenalty_VATID, "numConfPenalty_VATID")
        Me.numConfPenalty_VATID.Name = "numConfPenalty_VATID"
        '
        'numConfReward_VATID
        '
        resources.ApplyResources(Me.numConfReward_VATID, "numConfReward_VATID")
        Me.numConfReward_VATID.Name = "numConfReward_VATID"
        '
        'Label_ConfPenalty_VATID
        '
        resources.ApplyResources(Me.Label_ConfPenalty_VATID, "Label_ConfPenalty_VATID")
        Me.Label_ConfPenalty_VATID.Name = "Label_ConfPenalty_VATID"
        '
        'c
        '
        resources.ApplyResources(Me.c, "c")
        Me.c.Name = "c"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cmbTaxFormatter
        '
        resources.ApplyResources(Me.cmbTaxFormatter, "cmbTaxFormatter")
        Me.cmbTaxFormatter.DropDownListWidth = -1
        Me.cmbTaxFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbTaxFormatter.LimitToList = True
        Me.cmbTaxFormatter.Name = "cmbTaxFormatter"
        Me.cmbTaxFormatter.ShowOverflowIndicator = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'cmbFLTaxVat
        '
        resources.ApplyResources(Me.cmbFLTaxVat, "cmbFLTaxVat")
        Me.cmbFLTaxVat.DropDownListWidth = -1
        Me.cmbFLTaxVat.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbFLTaxVat.LimitToList = True
        Me.cmbFLTaxVat.Name = "cmbFLTaxVat"
        Me.cmbFLTaxVat.ShowOverflowIndicator = True
        '
        'UltraGroupBox4
        '
        resources.ApplyResources(Me.UltraGroupBox4, "UltraGroupBox4")
        Me.UltraGroupBox4.Controls.Add(Me.DB_OwnAddress_Col_Names)
        Me.UltraGroupBox4.Controls.Add(Me.Label_OwnAddress_grid)
        Me.UltraGroupBox4.Controls.Add(Me.cmbOwnAddressDB)
        Me.UltraGroupBox4.Controls.Add(Me.lblOwnAddress)
        Me.UltraGroupBox4.Name = "UltraGroupBox4"
        Me.UltraGroupBox4.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.DoubleBorder
        '
        'DB_OwnAddress_Col_Names
        '
        resources.ApplyResources(Me.DB_OwnAddress_Col_Names, "DB_OwnAddress_Col_Names")
        Me.DB_OwnAddress_Col_Names.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.DB_OwnAddress_Col_Names.DisplayLayout.EmptyRowSettings.ShowEmptyRows = True
        Me.DB_OwnAddress_Col_Names.DisplayLayout.EmptyRowSettings.Style = Infragistics.Win.UltraWinGrid.EmptyRowStyle.FillWithDataCell
        Me.DB_OwnAddress_Col_Names.DisplayLayout.MaxRowScrollRegions = 1
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.AllowColMoving = Infragistics.Win.UltraWinGrid.AllowColMoving.NotAllowed
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.None
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.AllowColSwapping = Infragistics.Win.UltraWinGrid.AllowColSwapping.NotAllowed
        Appearance9.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = "FontData|"
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance10.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.FontData.BoldAsString = resources.GetString("resource.BoldAsString")
        Appearance10.FontData.Name = resources.GetString("resource.Name")
        Appearance10.FontData.SizeInPoints = CType(resources.GetObject("resource.SizeInPoints"), Single)
        Appearance10.ForeColor = System.Drawing.Color.White
        Appearance10.ThemedElementAlpha = Infragistics.Win.Alpha.Opaque
        resources.ApplyResources(Appearance10, "Appearance10")
        Appearance10.ForceApplyResources = ""
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.HeaderAppearance = Appearance10
        Appearance11.BackColor = System.Drawing.Color.FromArgb(CType(CType(89, Byte), Integer), CType(CType(135, Byte), Integer), CType(CType(214, Byte), Integer))
        Appearance11.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(7, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(150, Byte), Integer))
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.RowSelectorAppearance = Appearance11
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Fixed
        Appearance12.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(148, Byte), Integer))
        Appearance12.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(21, Byte), Integer))
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        resources.ApplyResources(Appearance12.FontData, "Appearance12.FontData")
        resources.ApplyResources(Appearance12, "Appearance12")
        Appearance12.ForceApplyResources = "FontData|"
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.SelectedRowAppearance = Appearance12
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.SelectTypeCell = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.SelectTypeCol = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DB_OwnAddress_Col_Names.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.None
        Me.DB_OwnAddress_Col_Names.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.DB_OwnAddress_Col_Names.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.DB_OwnAddress_Col_Names.Name = "DB_OwnAddress_Col_Names"
        Me.DB_OwnAddress_Col_Names.UpdateMode = Infragistics.Win.UltraWinGrid.UpdateMode.OnCellChange
        Me.DB_OwnAddress_Col_Names.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label_OwnAddress_grid
        '
        resources.ApplyResources(Me.Label_OwnAddress_grid, "Label_OwnAddress_grid")
        Me.Label_OwnAddress_grid.BackColor = System.Drawing.Color.Transparent
        Me.Label_OwnAddress_grid.Name = "Label_OwnAddress_grid"
        '
        'cmbOwnAddressDB
        '
        resources.ApplyResources(Me.cmbOwnAddressDB, "cmbOwnAddressDB")
        Me.cmbOwnAddressDB.DropDownListWidth = -1
        Me.cmbOwnAddressDB.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbOwnAddressDB.LimitToList = True
        Me.cmbOwnAddressDB.Name = "cmbOwnAddressDB"
        Me.cmbOwnAddressDB.ShowOverflowIndicator = True
        '
        'lblOwnAddress
        '
        resources.ApplyResources(Me.lblOwnAddress, "lblOwnAddress")
        Me.lblOwnAddress.Name = "lblOwnAddress"
        '
        'cmbIGLLoc
        '
        Me.cmbIGLLoc.DropDownListWidth = -1
        Me.cmbIGLLoc.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbIGLLoc.LimitToList = True
        resources.ApplyResources(Me.cmbIGLLoc, "cmbIGLLoc")
        Me.cmbIGLLoc.Name = "cmbIGLLoc"
        Me.cmbIGLLoc.ShowOverflowIndicator = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'UltraGroupBox8
        '
        resources.ApplyResources(Me.UltraGroupBox8, "UltraGroupBox8")
        Me.UltraGroupBox8.Controls.Add(Me.numConfPenalty_VendorID)
        Me.UltraGroupBox8.Controls.Add(Me.numConfReward_VendorID)
        Me.UltraGroupBox8.Controls.Add(Me.Label_ConfPenalty_VendorID)
        Me.UltraGroupBox8.Controls.Add(Me.Label_ConfReward_VendorID)
        Me.UltraGroupBox8.Controls.Add(Me.Label7)
        Me.UltraGroupBox8.Controls.Add(Me.cmbIGLLoc)
        Me.UltraGroupBox8.Name = "UltraGroupBox8"
        Me.UltraGroupBox8.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.DoubleBorder
        '
        'numConfPenalty_VendorID
        '
        resources.ApplyResources(Me.numConfPenalty_VendorID, "numConfPenalty_VendorID")
        Me.numConfPenalty_VendorID.Name = "numConfPenalty_VendorID"
        '
        'numConfReward_VendorID
        '
        resources.ApplyResources(Me.numConfReward_VendorID, "numConfReward_VendorID")
        Me.numConfReward_VendorID.Name = "numConfReward_VendorID"
        '
        'Label_ConfPenalty_VendorID
        '
        resources.ApplyResources(Me.Label_ConfPenalty_VendorID, "Label_ConfPenalty_VendorID")
        Me.Label_ConfPenalty_VendorID.Name = "Label_ConfPenalty_VendorID"
        '
        'Label_ConfReward_VendorID
        '
        resources.ApplyResources(Me.Label_ConfReward_VendorID, "Label_ConfReward_VendorID")
        Me.Label_ConfReward_VendorID.Name = "Label_ConfReward_VendorID"
        '
        'UltraToolTipManager
        '
        Me.UltraToolTipManager.ContainingControl = Me
        Me.UltraToolTipManager.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.WindowsVista
        '
        'cmbSL_Input
        '
        Me.cmbSL_Input.DropDownListWidth = -1
        Me.cmbSL_Input.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbSL_Input.LimitToList = True
        resources.ApplyResources(Me.cmbSL_Input, "cmbSL_Input")
        Me.cmbSL_Input.Name = "cmbSL_Input"
        Me.cmbSL_Input.ShowOverflowIndicator = True
        '
        'lbl_SLInput
        '
        resources.ApplyResources(Me.lbl_SLInput, "lbl_SLInput")
        Me.lbl_SLInput.Name = "lbl_SLInput"
        '
        'cmbSLFormatter
        '
        Me.cmbSLFormatter.DropDownListWidth = -1
        Me.cmbSLFormatter.DropDownStyle = Infragistics.Win.DropDownStyle.DropDownList
        Me.cmbSLFormatter.LimitToList = True
        resources.ApplyResources(Me.cmbSLFormatter, "cmbSLFormatter")
        Me.cmbSLFormatter.Name = "cmbSLFormatter"
        Me.cmbSLFormatter.ShowOverflowIndicator = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label_ConfReward_CC
        '
        resources.ApplyResources(Me.Label_ConfReward_CC, "Label_ConfReward_CC")
        Me.Label_ConfReward_CC.Name = "Label_ConfReward_CC"
        '
        'Label_ConfPenalty_CC
        '
        resources.ApplyResources(Me.Label_ConfPenalty_CC, "Label_ConfPenalty_CC")
        Me.Label_ConfPenalty_CC.Name = "Label_ConfPenalty_CC"
        '
        'UltraGroupBox3
        '
        resources.ApplyResources(Me.UltraGroupBox3, "UltraGroupBox3")
        Me.UltraGroupBox3.Controls.Add(Me.Label_Threshold_CC)
        Me.UltraGroupBox3.Controls.Add(Me.numThreshold_CC)
        Me.UltraGroupBox3.Controls.Add(Me.numConfPenalty_CC)
        Me.UltraGroupBox3.Controls.Add(Me.numConfReward_CC)
        Me.UltraGroupBox3.Controls.Add(Me.Label_ConfPenalty_CC)
        Me.UltraGroupBox3.Controls.Add(Me.Label_ConfReward_CC)
        Me.UltraGroupBox3.Controls.Add(Me.Label2)
        Me.UltraGroupBox3.Controls.Add(Me.cmbSLFormatter)
        Me.UltraGroupBox3.Controls.Add(Me.lbl_SLInput)
        Me.UltraGroupBox3.Controls.Add(Me.cmbSL_Input)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.DoubleBorder
        '
        'Label_Threshold_CC
        '
        resources.ApplyResources(Me.Label_Threshold_CC, "Label_Threshold_CC")
        Me.Label_Threshold_CC.Name = "Label_Threshold_CC"
        '
        'numThreshold_CC
        '
        resources.ApplyResources(Me.numThreshold_CC, "numThreshold_CC")
        Me.numThreshold_CC.Name = "numThreshold_CC"
        '
        'numConfPenalty_CC
        '
        resources.ApplyResources(Me.numConfPenalty_CC, "numConfPenalty_CC")
        Me.numConfPenalty_CC.Name = "numConfPenalty_CC"
        '
        'numConfReward_CC
        '
        resources.ApplyResources(Me.numConfReward_CC, "numConfReward_CC")
        Me.numConfReward_CC.Name = "numConfReward_CC"
        '
        'ctlGeneral
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.UltraGroupBox4)
        Me.Controls.Add(Me.UltraGroupBox8)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox3)
        resources.ApplyResources(Me, "$this")
        Me.Name = "ctlGeneral"
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.DBL_Column_Names, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDBL_Vendor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.numThreshold_VATID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfPenalty_VATID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfReward_VATID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTaxFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFLTaxVat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox4.ResumeLayout(False)
        Me.UltraGroupBox4.PerformLayout()
        CType(Me.DB_OwnAddress_Col_Names, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOwnAddressDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbIGLLoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox8.ResumeLayout(False)
        Me.UltraGroupBox8.PerformLayout()
        CType(Me.numConfPenalty_VendorID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfReward_VendorID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSL_Input, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSLFormatter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.UltraGroupBox3.PerformLayout()
        CType(Me.numThreshold_CC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfPenalty_CC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfReward_CC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbTaxFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbFLTaxVat As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbDBL_Vendor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblDBDatabaseLocator As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmbOwnAddressDB As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblOwnAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbIGLLoc As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox8 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraToolTipManager As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents DBL_Column_Names As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label_DBL_grid As System.Windows.Forms.Label
    Friend WithEvents DB_OwnAddress_Col_Names As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents Label_OwnAddress_grid As System.Windows.Forms.Label
    Friend WithEvents numConfPenalty_VATID As System.Windows.Forms.NumericUpDown
    Friend WithEvents numConfReward_VATID As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label_ConfPenalty_VATID As System.Windows.Forms.Label
    Friend WithEvents c As System.Windows.Forms.Label
    Friend WithEvents numConfPenalty_VendorID As System.Windows.Forms.NumericUpDown
    Friend WithEvents numConfReward_VendorID As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label_ConfPenalty_VendorID As System.Windows.Forms.Label
    Friend WithEvents Label_ConfReward_VendorID As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label_ConfPenalty_CC As System.Windows.Forms.Label
    Friend WithEvents Label_ConfReward_CC As System.Windows.Forms.Label
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbSLFormatter As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lbl_SLInput As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmbSL_Input As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents numThreshold_CC As System.Windows.Forms.NumericUpDown
    Friend WithEvents numConfPenalty_CC As System.Windows.Forms.NumericUpDown
    Friend WithEvents numConfReward_CC As System.Windows.Forms.NumericUpDown
    Friend WithEvents numThreshold_VATID As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label_Threshold_VATID As System.Windows.Forms.Label
    Friend WithEvents Label_Threshold_CC As System.Windows.Forms.Label
End Class
