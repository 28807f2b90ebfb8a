Namespace Components

Partial Class AnnotationProvider
    Inherits System.ComponentModel.Component

    'The Component overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer = Nothing

    'Required by the Component Designer
    'It can be modified using the Component Designer.  Do not 
    'modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AnnotationProvider))
        Me.MenuIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraToolbarsManager1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'MenuIcons
        '
        Me.MenuIcons.ImageStream = CType(resources.GetObject("MenuIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuIcons.Images.SetKeyName(0, "add")
        Me.MenuIcons.Images.SetKeyName(1, "delete")
        Me.MenuIcons.Images.SetKeyName(2, "note")
        Me.MenuIcons.Images.SetKeyName(3, "open")
        '
        'UltraToolbarsManager1
        '
        Me.UltraToolbarsManager1.DesignerFlags = 1
        Me.UltraToolbarsManager1.ImageListSmall = Me.MenuIcons
        Me.UltraToolbarsManager1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.OfficeXP
        CType(Me.UltraToolbarsManager1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Friend WithEvents MenuIcons As System.Windows.Forms.ImageList
    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents ContextMenuStrip1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool
    Friend WithEvents DeleteToolStripMenuItem As Infragistics.Win.UltraWinToolbars.ButtonTool
    Friend WithEvents InsertToolStripMenuItem As Infragistics.Win.UltraWinToolbars.ButtonTool
    Friend WithEvents PropertiesToolStripMenuItem As Infragistics.Win.UltraWinToolbars.ButtonTool
    Friend WithEvents Tooltip As System.Windows.Forms.ToolTip

End Class

End Namespace
