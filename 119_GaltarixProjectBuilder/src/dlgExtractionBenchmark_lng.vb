' Gives typed access to the dlgExtractionBenchmark_lng resources. ResourceManager is created on
' first access for the named base in this assembly and then cached in a module field. Culture
' holds an optional culture for lookups.
Option Strict Off
Option Explicit On

Imports System

<Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
 System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")> _
Friend Module dlgExtractionBenchmark_lng

    Private resourceMan As System.Resources.ResourceManager

    Private resourceCulture As System.Globalization.CultureInfo

    '<summary>
    '  Returns the cached ResourceManager instance used by this class.
    '</summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend ReadOnly Property ResourceManager() As System.Resources.ResourceManager
        Get
            ' The manager is built only while the field is still Nothing, and every later read
            ' returns that cached instance. The base name must match the embedded resource name,
            ' or lookups fail.
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As System.Resources.ResourceManager = New System.Resources.ResourceManager("Galtarix.ProjectBuilder.dlgExtractionBenchmark_lng", GetType(dlgExtractionBenchmark_lng).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property

    '<summary>
    '  Overrides the current thread's CurrentUICulture property for all
    '  resource lookups using this strongly typed resource class.
    '</summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Property Culture() As System.Globalization.CultureInfo
        Get
            ' Nothing until it is set, and a Nothing culture makes lookups use the current
            ' thread's UI culture.
            Return resourceCulture
        End Get
        Set(ByVal value As System.Globalization.CultureInfo)
            ' Only the stored field changes here, and the cached manager is kept.
            resourceCulture = value
        End Set
    End Property
End Module
