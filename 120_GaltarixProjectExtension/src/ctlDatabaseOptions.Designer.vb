Partial Class ctlDatabaseOptions
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents picFileNotFound As System.Windows.Forms.PictureBox
    Friend WithEvents lblWriteProtection As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctlDatabaseOptions))
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.MpsConnections = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.pnlConnectionButtons = New System.Windows.Forms.Panel()
        Me.btnRefreshConn = New Infragistics.Win.Misc.UltraButton()
        Me.btnPropertiesConn = New Infragistics.Win.Misc.UltraButton()
        Me.buttonAddConnection = New Infragistics.Win.Misc.UltraButton()
        Me.btnRenameConn = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveConn = New Infragistics.Win.Misc.UltraButton()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.MpsDBList = New Galtarix.Memphis.TreeGrid.AxMpsTreeGrid()
        Me.pnlDatabaseButtons = New System.Windows.Forms.Panel()
        Me.btnRefresh = New Infragistics.Win.Misc.UltraButton()
        Me.btnImport = New Infragistics.Win.Misc.UltraButton()
        Me.buttonAddDatabase = New Infragistics.Win.Misc.UltraButton()
        Me.btnProperties = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnRename = New Infragistics.Win.Misc.UltraButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblWriteProtection = New Infragistics.Win.Misc.UltraLabel()
        Me.picUnknown = New System.Windows.Forms.PictureBox()
        Me.picFileNotFound = New System.Windows.Forms.PictureBox()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.MpsConnections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConnectionButtons.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.MpsDBList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDatabaseButtons.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.picUnknown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFileNotFound, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.MpsConnections)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer2.Panel2.Controls.Add(Me.pnlConnectionButtons)
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        Me.SplitContainer2.TabStop = False
        '
        'MpsConnections
        '
        resources.ApplyResources(Me.MpsConnections, "MpsConnections")
        Me.MpsConnections.Name = "MpsConnections"
        Me.MpsConnections.OcxState = CType(resources.GetObject("MpsConnections.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'pnlConnectionButtons
        '
        Me.pnlConnectionButtons.Controls.Add(Me.btnRefreshConn)
        Me.pnlConnectionButtons.Controls.Add(Me.btnPropertiesConn)
        Me.pnlConnectionButtons.Controls.Add(Me.buttonAddConnection)
        Me.pnlConnectionButtons.Controls.Add(Me.btnRenameConn)
        Me.pnlConnectionButtons.Controls.Add(Me.btnRemoveConn)
        resources.ApplyResources(Me.pnlConnectionButtons, "pnlConnectionButtons")
        Me.pnlConnectionButtons.Name = "pnlConnectionButtons"
        '
        'btnRefreshConn
        '
        resources.ApplyResources(Me.btnRefreshConn, "btnRefreshConn")
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        resources.ApplyResources(Appearance5.FontData, "Appearance5.FontData")
        resources.ApplyResources(Appearance5, "Appearance5")
        Appearance5.ForceApplyResources = "FontData|"
        Me.btnRefreshConn.Appearance = Appearance5
        Me.btnRefreshConn.Name = "btnRefreshConn"
        '
        'btnPropertiesConn
        '
        resources.ApplyResources(Me.btnPropertiesConn, "btnPropertiesConn")
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        resources.ApplyResources(Appearance4, "Appearance4")
        resources.ApplyResources(Appearance4.FontData, "Appearance4.FontData")
        Appearance4.ForceApplyResources = "|FontData"
        Me.btnPropertiesConn.Appearance = Appearance4
        Me.btnPropertiesConn.Name = "btnPropertiesConn"
        '
        'buttonAddConnection
        '
        resources.ApplyResources(Me.buttonAddConnection, "buttonAddConnection")
        Appearance1.Image = resources.GetObject("Appearance1.Image")
        resources.ApplyResources(Appearance1, "Appearance1")
        resources.ApplyResources(Appearance1.FontData, "Appearance1.FontData")
        Appearance1.ForceApplyResources = "|FontData"
        Me.buttonAddConnection.Appearance = Appearance1
        Me.buttonAddConnection.Name = "buttonAddConnection"
        '
        'btnRenameConn
        '
        resources.ApplyResources(Me.btnRenameConn, "btnRenameConn")
        Appearance3.Image = resources.GetObject("Appearance3.Image")
        resources.ApplyResources(Appearance3, "Appearance3")
        resources.ApplyResources(Appearance3.FontData, "Appearance3.FontData")
        Appearance3.ForceApplyResources = "|FontData"
        Me.btnRenameConn.Appearance = Appearance3
        Me.btnRenameConn.Name = "btnRenameConn"
        '
        'btnRemoveConn
        '
        resources.ApplyResources(Me.btnRemoveConn, "btnRemoveConn")
        Appearance2.Image = resources.GetObject("Appearance2.Image")
        resources.ApplyResources(Appearance2, "Appearance2")
        resources.ApplyResources(Appearance2.FontData, "Appearance2.FontData")
        Appearance2.ForceApplyResources = "|FontData"
        Me.btnRemoveConn.Appearance = Appearance2
        Me.btnRemoveConn.Name = "btnRemoveConn"
        '
        'SplitContainer3
        '
        resources.ApplyResources(Me.SplitContainer3, "SplitContainer3")
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.MpsDBList)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer3.Panel2.Controls.Add(Me.pnlDatabaseButtons)
        resources.ApplyResources(Me.SplitContainer3.Panel2, "SplitContainer3.Panel2")
        Me.SplitContainer3.TabStop = False
        '
        'MpsDBList
        '
        resources.ApplyResources(Me.MpsDBList, "MpsDBList")
        Me.MpsDBList.Name = "MpsDBList"
        Me.MpsDBList.OcxState = CType(resources.GetObject("MpsDBList.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'pnlDatabaseButtons
        '
        Me.pnlDatabaseButtons.Controls.Add(Me.btnRefresh)
        Me.pnlDatabaseButtons.Controls.Add(Me.btnImport)
        Me.pnlDatabaseButtons.Controls.Add(Me.buttonAddDatabase)
        Me.pnlDatabaseButtons.Controls.Add(Me.btnProperties)
        Me.pnlDatabaseButtons.Controls.Add(Me.btnRemove)
        Me.pnlDatabaseButtons.Controls.Add(Me.btnRename)
        resources.ApplyResources(Me.pnlDatabaseButtons, "pnlDatabaseButtons")
        Me.pnlDatabaseButtons.Name = "pnlDatabaseButtons"
        '
        'btnRefresh
        '
        resources.ApplyResources(Me.btnRefresh, "btnRefresh")
        Appearance11.Image = resources.GetObject("Appearance11.Image")
        resources.ApplyResources(Appearance11.FontData, "Appearance11.FontData")
        resources.ApplyResources(Appearance11, "Appearance11")
        Appearance11.ForceApplyResources = "FontData|"
        Me.btnRefresh.Appearance = Appearance11
        Me.btnRefresh.Name = "btnRefresh"
        '
        'btnImport
        '
        resources.ApplyResources(Me.btnImport, "btnImport")
        Appearance6.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.AddonImport
        Appearance6.ImageVAlign = Infragistics.Win.VAlign.Top
        resources.ApplyResources(Appearance6.FontData, "Appearance6.FontData")
        resources.ApplyResources(Appearance6, "Appearance6")
        Appearance6.ForceApplyResources = "FontData|"
        Me.btnImport.Appearance = Appearance6
        Me.btnImport.Name = "btnImport"
        '
        'buttonAddDatabase
        '
        resources.ApplyResources(Me.buttonAddDatabase, "buttonAddDatabase")
        Appearance7.Image = resources.GetObject("Appearance7.Image")
        resources.ApplyResources(Appearance7, "Appearance7")
        resources.ApplyResources(Appearance7.FontData, "Appearance7.FontData")
        Appearance7.ForceApplyResources = "|FontData"
        Me.buttonAddDatabase.Appearance = Appearance7
        Me.buttonAddDatabase.Name = "buttonAddDatabase"
        '
        'btnProperties
        '
        resources.ApplyResources(Me.btnProperties, "btnProperties")
        Appearance9.Image = resources.GetObject("Appearance9.Image")
        resources.ApplyResources(Appearance9, "Appearance9")
        resources.ApplyResources(Appearance9.FontData, "Appearance9.FontData")
        Appearance9.ForceApplyResources = "|FontData"
        Me.btnProperties.Appearance = Appearance9
        Me.btnProperties.Name = "btnProperties"
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Appearance8.Image = resources.GetObject("Appearance8.Image")
        resources.ApplyResources(Appearance8, "Appearance8")
        resources.ApplyResources(Appearance8.FontData, "Appearance8.FontData")
        Appearance8.ForceApplyResources = "|FontData"
        Me.btnRemove.Appearance = Appearance8
        Me.btnRemove.Name = "btnRemove"
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Appearance10.Image = resources.GetObject("Appearance10.Image")
        resources.ApplyResources(Appearance10, "Appearance10")
        resources.ApplyResources(Appearance10.FontData, "Appearance10.FontData")
        Appearance10.ForceApplyResources = "|FontData"
        Me.btnRename.Appearance = Appearance10
        Me.btnRename.Name = "btnRename"
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraGroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.UltraGroupBox2)
        Me.SplitContainer1.TabStop = False
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.SplitContainer2)
        resources.ApplyResources(Me.UltraGroupBox1, "UltraGroupBox1")
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.SplitContainer3)
        resources.ApplyResources(Me.UltraGroupBox2, "UltraGroupBox2")
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.ViewStyle = Infragistics.Win.Misc.GroupBoxViewStyle.Office2003
        '
        'lblWriteProtection
        '
        resources.ApplyResources(Me.lblWriteProtection, "lblWriteProtection")
        Me.lblWriteProtection.Name = "lblWriteProtection"
        '
        'picUnknown
        '
        Me.picUnknown.Image = Global.Galtarix.ProjectExtension.My.Resources.Resources.Unknown
        resources.ApplyResources(Me.picUnknown, "picUnknown")
        Me.picUnknown.Name = "picUnknown"
        Me.picUnknown.TabStop = False
        '
        'picFileNotFound
        '
        resources.ApplyResources(Me.picFileNotFound, "picFileNotFound")
        Me.picFileNotFound.Name = "picFileNotFound"
        Me.picFileNotFound.TabStop = False
        '
        'ctlDatabaseOptions
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.picFileNotFound)
        Me.Controls.Add(Me.picUnknown)
        Me.Controls.Add(Me.lblWriteProtection)
        Me.Name = "ctlDatabaseOptions"
        resources.ApplyResources(Me, "$this")
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.MpsConnections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConnectionButtons.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.MpsDBList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDatabaseButtons.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.picUnknown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFileNotFound, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picUnknown As PictureBox
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents MpsConnections As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnRefreshConn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnPropertiesConn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRenameConn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveConn As Infragistics.Win.Misc.UltraButton
    Friend WithEvents buttonAddConnection As Infragistics.Win.Misc.UltraButton
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents MpsDBList As Galtarix.Memphis.TreeGrid.AxMpsTreeGrid
    Friend WithEvents btnRefresh As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnImport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnProperties As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRename As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents buttonAddDatabase As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlDatabaseButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlConnectionButtons As System.Windows.Forms.Panel
End Class
