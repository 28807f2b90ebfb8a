Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Partial Public Class ctlCustomSubfields
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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


    Friend WithEvents TreeGridSF As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnDelete As UltraButton
    Friend WithEvents btnInsert As UltraButton
    Friend WithEvents btnRename As UltraButton
    Friend WithEvents TreeGridSF_Panel As System.Windows.Forms.Panel
    Friend WithEvents grbSubfieldDefinition As Infragistics.Win.Misc.UltraGroupBox
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlCustomSubfields))
        Dim Appearance8 As Appearance = New Appearance()
        Dim Appearance5 As Appearance = New Appearance()
        Dim Appearance9 As Appearance = New Appearance()
        Dim Appearance1 As Appearance = New Appearance()
        Dim Appearance6 As Appearance = New Appearance()
        Dim Appearance3 As Appearance = New Appearance()
        Dim Appearance2 As Appearance = New Appearance()
        Me.TreeGridSF_Panel = New System.Windows.Forms.Panel()
        Me.TreeGridSF = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton()
        Me.grbSubfieldDefinition = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grbProperties = New Infragistics.Win.Misc.UltraGroupBox()
        Me.btnConfidence = New Infragistics.Win.Misc.UltraButton()
        Me.btnLocation = New Infragistics.Win.Misc.UltraButton()
        Me.tbConfidence = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tbLocation = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lbConfidence = New System.Windows.Forms.Label()
        Me.lbLocation = New System.Windows.Forms.Label()
        Me.btnMoveDownTM = New Infragistics.Win.Misc.UltraButton()
        Me.btnMoveUpTM = New Infragistics.Win.Misc.UltraButton()
        Me.btnInsertTM = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeleteTM = New Infragistics.Win.Misc.UltraButton()
        Me.lblDelimiter = New System.Windows.Forms.Label()
        Me.tbDelimiter = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gridTextMappings = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.TreeGridSF_Panel.SuspendLayout()
        CType(Me.TreeGridSF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbSubfieldDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbSubfieldDefinition.SuspendLayout()
        CType(Me.grbProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbProperties.SuspendLayout()
        CType(Me.tbConfidence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbDelimiter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridTextMappings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TreeGridSF_Panel
        '
        resources.ApplyResources(Me.TreeGridSF_Panel, "TreeGridSF_Panel")
        Me.TreeGridSF_Panel.Controls.Add(Me.TreeGridSF)
        Me.TreeGridSF_Panel.Name = "TreeGridSF_Panel"
        '
        'TreeGridSF
        '
        resources.ApplyResources(Me.TreeGridSF, "TreeGridSF")
        Me.TreeGridSF.Name = "TreeGridSF"
        Me.TreeGridSF.OcxState = CType(resources.GetObject("TreeGridSF.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        resources.ApplyResources(Appearance8, "Appearance8")
        Appearance8.ForceApplyResources = ""
        Me.btnRename.Appearance = Appearance8
        Me.btnRename.Name = "btnRename"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = ""
        Me.btnDelete.Appearance = Appearance5
        Me.btnDelete.Name = "btnDelete"
        '
        'btnInsert
        '
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        resources.ApplyResources(Appearance9, "Appearance9")
        Appearance9.ForceApplyResources = ""
        Me.btnInsert.Appearance = Appearance9
        Me.btnInsert.Name = "btnInsert"
        '
        'grbSubfieldDefinition
        '
        resources.ApplyResources(Me.grbSubfieldDefinition, "grbSubfieldDefinition")
        Me.grbSubfieldDefinition.Controls.Add(Me.btnRename)
        Me.grbSubfieldDefinition.Controls.Add(Me.btnDelete)
        Me.grbSubfieldDefinition.Controls.Add(Me.TreeGridSF_Panel)
        Me.grbSubfieldDefinition.Controls.Add(Me.btnInsert)
        Me.grbSubfieldDefinition.Name = "grbSubfieldDefinition"
        Me.grbSubfieldDefinition.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.ExplorerBar
        '
        'grbProperties
        '
        resources.ApplyResources(Me.grbProperties, "grbProperties")
        Me.grbProperties.Controls.Add(Me.btnConfidence)
        Me.grbProperties.Controls.Add(Me.btnLocation)
        Me.grbProperties.Controls.Add(Me.tbConfidence)
        Me.grbProperties.Controls.Add(Me.tbLocation)
        Me.grbProperties.Controls.Add(Me.lbConfidence)
        Me.grbProperties.Controls.Add(Me.lbLocation)
        Me.grbProperties.Controls.Add(Me.btnMoveDownTM)
        Me.grbProperties.Controls.Add(Me.btnMoveUpTM)
        Me.grbProperties.Controls.Add(Me.btnInsertTM)
        Me.grbProperties.Controls.Add(Me.btnDeleteTM)
        Me.grbProperties.Controls.Add(Me.lblDelimiter)
        Me.grbProperties.Controls.Add(Me.tbDelimiter)
        Me.grbProperties.Controls.Add(Me.gridTextMappings)
        Me.grbProperties.Name = "grbProperties"
        Me.grbProperties.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.ExplorerBar
        '
        'btnConfidence
        '
        resources.ApplyResources(Me.btnConfidence, "btnConfidence")
        Me.btnConfidence.Name = "btnConfidence"
        '
        'btnLocation
        '
        resources.ApplyResources(Me.btnLocation, "btnLocation")
        Me.btnLocation.Name = "btnLocation"
        '
        'tbConfidence
        '
        resources.ApplyResources(Me.tbConfidence, "tbConfidence")
        Me.tbConfidence.Name = "tbConfidence"
        '
        'tbLocation
        '
        resources.ApplyResources(Me.tbLocation, "tbLocation")
        Me.tbLocation.Name = "tbLocation"
        '
        'lbConfidence
        '
        resources.ApplyResources(Me.lbConfidence, "lbConfidence")
        Me.lbConfidence.BackColor = System.Drawing.Color.Transparent
        Me.lbConfidence.Name = "lbConfidence"
        '
        'lbLocation
        '
        resources.ApplyResources(Me.lbLocation, "lbLocation")
        Me.lbLocation.BackColor = System.Drawing.Color.Transparent
        Me.lbLocation.Name = "lbLocation"
        '
        'btnMoveDownTM
        '
        resources.ApplyResources(Me.btnMoveDownTM, "btnMoveDownTM")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.btnMoveDownTM.Appearance = Appearance1
        Me.btnMoveDownTM.Name = "btnMoveDownTM"
        '
        'btnMoveUpTM
        '
        resources.ApplyResources(Me.btnMoveUpTM, "btnMoveUpTM")
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        resources.ApplyResources(Appearance6, "Appearance6")
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        Appearance6.ForceApplyResources = "|FontData"
        Me.btnMoveUpTM.Appearance = Appearance6
        Me.btnMoveUpTM.Name = "btnMoveUpTM"
        '
        'btnInsertTM
        '
        resources.ApplyResources(Me.btnInsertTM, "btnInsertTM")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnInsertTM.Appearance = Appearance3
        Me.btnInsertTM.Name = "btnInsertTM"
        '
        'btnDeleteTM
        '
        resources.ApplyResources(Me.btnDeleteTM, "btnDeleteTM")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.btnDeleteTM.Appearance = Appearance2
        Me.btnDeleteTM.Name = "btnDeleteTM"
        '
        'lblDelimiter
        '
        resources.ApplyResources(Me.lblDelimiter, "lblDelimiter")
        Me.lblDelimiter.BackColor = System.Drawing.Color.Transparent
        Me.lblDelimiter.Name = "lblDelimiter"
        '
        'tbDelimiter
        '
        resources.ApplyResources(Me.tbDelimiter, "tbDelimiter")
        Me.tbDelimiter.Name = "tbDelimiter"
        '
        'gridTextMappings
        '
        resources.ApplyResources(Me.gridTextMappings, "gridTextMappings")
        Me.gridTextMappings.Name = "gridTextMappings"
        Me.gridTextMappings.OcxState = CType(resources.GetObject("gridTextMappings.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'ctlCustomSubfields
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grbProperties)
        Me.Controls.Add(Me.grbSubfieldDefinition)
        Me.MinimumSize = New System.Drawing.Size(584, 309)
        Me.Name = "ctlCustomSubfields"
        Me.TreeGridSF_Panel.ResumeLayout(False)
        CType(Me.TreeGridSF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbSubfieldDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbSubfieldDefinition.ResumeLayout(False)
        CType(Me.grbProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbProperties.ResumeLayout(False)
        Me.grbProperties.PerformLayout()
        CType(Me.tbConfidence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridTextMappings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grbProperties As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnMoveDownTM As UltraButton
    Friend WithEvents btnMoveUpTM As UltraButton
    Friend WithEvents btnInsertTM As UltraButton
    Friend WithEvents btnDeleteTM As UltraButton
    Friend WithEvents lblDelimiter As System.Windows.Forms.Label
    Friend WithEvents tbDelimiter As UltraTextEditor
    Friend WithEvents gridTextMappings As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents tbConfidence As UltraTextEditor
    Friend WithEvents tbLocation As UltraTextEditor
    Friend WithEvents lbConfidence As System.Windows.Forms.Label
    Friend WithEvents lbLocation As System.Windows.Forms.Label
    Friend WithEvents btnConfidence As UltraButton
    Friend WithEvents btnLocation As UltraButton
End Class
