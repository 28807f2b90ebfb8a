Imports Infragistics.Win.Misc
Imports Infragistics.Win

Partial Class ctlDictionaryOptions
    Inherits UserControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnImport As UltraButton
    Friend WithEvents btnProperties As UltraButton
    Friend WithEvents btnRename As UltraButton
    Friend WithEvents btnRemove As UltraButton
    Friend WithEvents btnAdd As UltraButton
    Friend WithEvents MpsDBList As Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents MpsDBList_Panel As System.Windows.Forms.Panel
    Friend WithEvents picFileNotFound As System.Windows.Forms.PictureBox
    Friend WithEvents lblWriteProtection As UltraLabel

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDictionaryOptions))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.btnImport = New Infragistics.Win.Misc.UltraButton
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton
        Me.btnRename = New Infragistics.Win.Misc.UltraButton
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton
        Me.MpsDBList = New Memphis.TreeGrid.AxMpsTreeGrid
        Me.MpsDBList_Panel = New System.Windows.Forms.Panel
        Me.lblWriteProtection = New Infragistics.Win.Misc.UltraLabel
        Me.picFileNotFound = New System.Windows.Forms.PictureBox
        CType(Me.MpsDBList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MpsDBList_Panel.SuspendLayout()
        CType(Me.picFileNotFound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Appearance5.Image = My.Resources.AddonImport
        Appearance5.ImageVAlign = Infragistics.Win.VAlign.Middle
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        DirectCast(Appearance5, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnImport.Appearance = Appearance5
        Me.btnImport.Name = "btnImport"
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        resources.ApplyResources(Appearance1, "Appearance1")
        DirectCast(Appearance1, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnProperties.Appearance = Appearance1
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        resources.ApplyResources(Appearance2, "Appearance2")
        DirectCast(Appearance2, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnRename.Appearance = Appearance2
        Me.btnRename.Name = "btnRename"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        resources.ApplyResources(Appearance3, "Appearance3")
        DirectCast(Appearance3, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnRemove.Appearance = Appearance3
        Me.btnRemove.Name = "btnRemove"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        resources.ApplyResources(Appearance4, "Appearance4")
        DirectCast(Appearance4, Infragistics.Shared.SubObjectBase).ForceApplyResources = "FontData|"
        Me.btnAdd.Appearance = Appearance4
        Me.btnAdd.Name = "btnAdd"
        '
        'MpsDBList
        '
        Me.MpsDBList.Name = "MpsDBList"
        Me.MpsDBList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MpsDBList.Location = New System.Drawing.Point(0, 0)
        Me.MpsDBList.RightToLeft = False
        Me.MpsDBList.Size = New System.Drawing.Size(631, 387)
        Me.MpsDBList.TabIndex = 7
        Me.MpsDBList.OcxState = CType(resources.GetObject("MpsDBList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'MpsDBList_Panel
        '
        resources.ApplyResources(Me.MpsDBList_Panel, "MpsDBList_Panel")
        Me.MpsDBList_Panel.Controls.Add(Me.MpsDBList)
        Me.MpsDBList_Panel.Name = "MpsDBList_Panel"
        '
        'lblWriteProtection
        '
        resources.ApplyResources(Me.lblWriteProtection, "lblWriteProtection")
        Me.lblWriteProtection.Name = "lblWriteProtection"
        '
        'picFileNotFound
        '
        resources.ApplyResources(Me.picFileNotFound, "picFileNotFound")
        Me.picFileNotFound.Name = "picFileNotFound"
        Me.picFileNotFound.TabStop = False
        '
        'ctlDictionaryOptions
        '
        Me.Controls.Add(Me.lblWriteProtection)
        Me.Controls.Add(Me.picFileNotFound)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnProperties)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.MpsDBList_Panel)
        Me.Name = "ctlDictionaryOptions"
        resources.ApplyResources(Me, "$this")
        CType(Me.MpsDBList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MpsDBList_Panel.ResumeLayout(False)
        CType(Me.picFileNotFound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

#Region " Dispose "
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
