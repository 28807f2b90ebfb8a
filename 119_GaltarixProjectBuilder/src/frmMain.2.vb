Option Strict On
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
    Implements Locator.IApplicationWindow, ProjectExtension.IApplication, IDisable

#Region " Windows Form Designer generated code "
    '
    'Required for Windows Form Designer support
    '

#End Region


End Class
