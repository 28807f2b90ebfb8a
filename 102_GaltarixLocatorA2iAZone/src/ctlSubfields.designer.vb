Partial Class ctlSubfields
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents TreeGridSF As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnInsert As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TreeGridMap As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnGenerate As Infragistics.Win.Misc.UltraButton
    Friend WithEvents epSubfields As System.Windows.Forms.ErrorProvider
    Friend WithEvents TreeGridSF_Panel As System.Windows.Forms.Panel
    Friend WithEvents TreeGridMap_Panel As System.Windows.Forms.Panel
    Friend WithEvents grbSubfieldDefinition As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grbZoneFieldMapping As Infragistics.Win.Misc.UltraGroupBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlSubfields))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TreeGridSF_Panel = New System.Windows.Forms.Panel()
        Me.TreeGridSF = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.btnGenerate = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete = New Infragistics.Win.Misc.UltraButton()
        Me.btnInsert = New Infragistics.Win.Misc.UltraButton()
        Me.TreeGridMap_Panel = New System.Windows.Forms.Panel()
        Me.TreeGridMap = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.epSubfields = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.grbSubfieldDefinition = New Infragistics.Win.Misc.UltraGroupBox()
        Me.grbZoneFieldMapping = New Infragistics.Win.Misc.UltraGroupBox()
        Me.TreeGridSF_Panel.SuspendLayout()
        CType(Me.TreeGridSF, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeGridMap_Panel.SuspendLayout()
        CType(Me.TreeGridMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.epSubfields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grbSubfieldDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbSubfieldDefinition.SuspendLayout()
        CType(Me.grbZoneFieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbZoneFieldMapping.SuspendLayout()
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
        'btnGenerate
        '
        resources.ApplyResources(Me.btnGenerate, "btnGenerate")
        Me.btnGenerate.Name = "btnGenerate"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        Me.btnRename.Appearance = Appearance1
        Me.btnRename.Name = "btnRename"
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        Me.btnDelete.Appearance = Appearance2
        Me.btnDelete.Name = "btnDelete"
        '
        'btnInsert
        '
        resources.ApplyResources(Me.btnInsert, "btnInsert")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        Me.btnInsert.Appearance = Appearance3
        Me.btnInsert.Name = "btnInsert"
        '
        'TreeGridMap_Panel
        '
        resources.ApplyResources(Me.TreeGridMap_Panel, "TreeGridMap_Panel")
        Me.TreeGridMap_Panel.Controls.Add(Me.TreeGridMap)
        Me.TreeGridMap_Panel.Name = "TreeGridMap_Panel"
        '
        'TreeGridMap
        '
        Me.TreeGridMap.AllowDrop = True
        resources.ApplyResources(Me.TreeGridMap, "TreeGridMap")
        Me.TreeGridMap.Name = "TreeGridMap"
        Me.TreeGridMap.OcxState = CType(resources.GetObject("TreeGridMap.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'epSubfields
        '
        Me.epSubfields.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink
        Me.epSubfields.ContainerControl = Me
        resources.ApplyResources(Me.epSubfields, "epSubfields")
        '
        'grbSubfieldDefinition
        '
        resources.ApplyResources(Me.grbSubfieldDefinition, "grbSubfieldDefinition")
        Me.grbSubfieldDefinition.Controls.Add(Me.btnRename)
        Me.grbSubfieldDefinition.Controls.Add(Me.btnDelete)
        Me.grbSubfieldDefinition.Controls.Add(Me.TreeGridSF_Panel)
        Me.grbSubfieldDefinition.Controls.Add(Me.btnInsert)
        Me.grbSubfieldDefinition.Controls.Add(Me.btnGenerate)
        Me.grbSubfieldDefinition.Name = "grbSubfieldDefinition"
        Me.grbSubfieldDefinition.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'grbZoneFieldMapping
        '
        resources.ApplyResources(Me.grbZoneFieldMapping, "grbZoneFieldMapping")
        Me.grbZoneFieldMapping.Controls.Add(Me.TreeGridMap_Panel)
        Me.grbZoneFieldMapping.Name = "grbZoneFieldMapping"
        Me.grbZoneFieldMapping.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'ctlSubfields
        '
        Me.Controls.Add(Me.grbZoneFieldMapping)
        Me.Controls.Add(Me.grbSubfieldDefinition)
        Me.Name = "ctlSubfields"
        resources.ApplyResources(Me, "$this")
        Me.TreeGridSF_Panel.ResumeLayout(False)
        CType(Me.TreeGridSF, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeGridMap_Panel.ResumeLayout(False)
        CType(Me.TreeGridMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.epSubfields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grbSubfieldDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbSubfieldDefinition.ResumeLayout(False)
        CType(Me.grbZoneFieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbZoneFieldMapping.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
