' Routes objects from the Galtarix Cascade libraries to ComReleaser(Of T).Wrap through a single
' extension method name, WrapComObject. The generic overload takes any value with an explicit type
' argument and converts it before wrapping. Every other overload takes one specific class or
' interface and hands it to Wrap for that same type unchanged. Nothing is stored between calls,
' and each overload returns Wrap's result directly without touching the object.
Namespace Extensions
''' <summary>
''' These extension methods wrap a COM object in a ComReleaser of a chosen type. The overload chosen
''' depends on the static type of the expression they are called on, not on its runtime type.
''' </summary>
Public Module ExtensionMethods

#Region " Com Object wrapper "

    ''' <summary>
    ''' T appears only in the return type, so VB cannot infer it; call this as obj.WrapComObject(Of
    ''' SomeType)(). The argument is converted with CType, so an object that is not a T throws
    ''' InvalidCastException before anything is wrapped.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(Of T)(ByVal comObject As Object) As ComReleaser(Of T)
        ' CType of Nothing yields the default of T, so a Nothing argument reaches Wrap as Nothing
        ' when T is a reference type and raises no exception here. Only a non-Nothing object that
        ' cannot convert to T throws.
        Return ComReleaser(Of T).Wrap(CType(comObject, T))
    End Function

    ' Hacks to workaround the C++ generic boxing bug   
    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.CscCDocPage) As ComReleaser(Of Galtarix.Cascade.XDoc.CscCDocPage)
        ' These typed overloads win over the generic one when the argument's static type matches
        ' exactly, so a caller holding one of these types needs no type argument and no
        ' conversion. A value typed as Object still goes to the generic version.
        Return ComReleaser(Of Galtarix.Cascade.XDoc.CscCDocPage).Wrap(comObject)
    End Function

    ''' <summary>
    ''' Class and interface forms have separate overloads with separate return types. A page held in
    ''' an ICscCDocPage variable gives a ComReleaser(Of ICscCDocPage), while the same page held in a
    ''' CscCDocPage variable gives a ComReleaser(Of CscCDocPage), and these are distinct generic
    ''' types.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.ICscCDocPage) As ComReleaser(Of Galtarix.Cascade.XDoc.ICscCDocPage)
        ' Like every typed overload, this one passes the argument on without any conversion, so
        ' Nothing goes to Wrap as it is and no cast can fail in this method.
        Return ComReleaser(Of Galtarix.Cascade.XDoc.ICscCDocPage).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.CscCDocument) As ComReleaser(Of Galtarix.Cascade.XDoc.CscCDocument)
        ' Only the argument itself is wrapped. Pages or page collections obtained from the
        ' document each need their own WrapComObject call to get a releaser of their own.
        Return ComReleaser(Of Galtarix.Cascade.XDoc.CscCDocument).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.CscCDocPages) As ComReleaser(Of Galtarix.Cascade.XDoc.CscCDocPages)
        Return ComReleaser(Of Galtarix.Cascade.XDoc.CscCDocPages).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.CscTrainingDocument) As ComReleaser(Of Galtarix.Cascade.Project.CscTrainingDocument)
        ' When adding a type, keep the parameter type, the return type's argument and Wrap's type
        ' argument identical, as every overload here does, so that the releaser carries exactly
        ' the static type the caller held.
        Return ComReleaser(Of Galtarix.Cascade.Project.CscTrainingDocument).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.CscTrainingSet) As ComReleaser(Of Galtarix.Cascade.Project.CscTrainingSet)
        Return ComReleaser(Of Galtarix.Cascade.Project.CscTrainingSet).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscFieldDefs) As ComReleaser(Of Galtarix.Cascade.Project.ICscFieldDefs)
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscFieldDefs).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.CscLocatorRegions) As ComReleaser(Of Galtarix.Cascade.Project.CscLocatorRegions)
        Return ComReleaser(Of Galtarix.Cascade.Project.CscLocatorRegions).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Image.CscImage) As ComReleaser(Of Galtarix.Cascade.Image.CscImage)
        Return ComReleaser(Of Galtarix.Cascade.Image.CscImage).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.ICscXDocInfos) As ComReleaser(Of Galtarix.Cascade.XDoc.ICscXDocInfos)
        Return ComReleaser(Of Galtarix.Cascade.XDoc.ICscXDocInfos).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.ICscXDocInfo) As ComReleaser(Of Galtarix.Cascade.XDoc.ICscXDocInfo)
        ' Plural and singular interfaces, such as ICscXDocInfos and ICscXDocInfo, are unrelated
        ' overloads. Wrapping a collection returns a releaser for that collection alone, and any
        ' item taken from it needs its own call.
        Return ComReleaser(Of Galtarix.Cascade.XDoc.ICscXDocInfo).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.ICscXDocument) As ComReleaser(Of Galtarix.Cascade.XDoc.ICscXDocument)
        Return ComReleaser(Of Galtarix.Cascade.XDoc.ICscXDocument).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscLocatorDef) As ComReleaser(Of Galtarix.Cascade.Project.ICscLocatorDef)
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscLocatorDef).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscLocatorDefs) As ComReleaser(Of Galtarix.Cascade.Project.ICscLocatorDefs)
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscLocatorDefs).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.ICscXFolder) As ComReleaser(Of Galtarix.Cascade.XDoc.ICscXFolder)
        ' A folder, its field collection and a single field taken from that collection each have
        ' an overload, so all three can be wrapped without type arguments, each into a releaser of
        ' its own type.
        Return ComReleaser(Of Galtarix.Cascade.XDoc.ICscXFolder).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.ICscXFolderFields) As ComReleaser(Of Galtarix.Cascade.XDoc.ICscXFolderFields)
        Return ComReleaser(Of Galtarix.Cascade.XDoc.ICscXFolderFields).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.XDoc.ICscXFolderField) As ComReleaser(Of Galtarix.Cascade.XDoc.ICscXFolderField)
        Return ComReleaser(Of Galtarix.Cascade.XDoc.ICscXFolderField).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscClasses) As ComReleaser(Of Galtarix.Cascade.Project.ICscClasses)
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscClasses).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscValidationRules) As ComReleaser(Of Galtarix.Cascade.Project.ICscValidationRules)
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscValidationRules).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscValidationRule) As ComReleaser(Of Galtarix.Cascade.Project.ICscValidationRule)
        ' Rule collections and single rules follow the same pairing, so each level a caller walks
        ' through is wrapped separately.
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscValidationRule).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscDocStructureRules) As ComReleaser(Of Galtarix.Cascade.Project.ICscDocStructureRules)
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscDocStructureRules).Wrap(comObject)
    End Function

    <System.Runtime.CompilerServices.Extension()> _
    Public Function WrapComObject(ByVal comObject As Galtarix.Cascade.Project.ICscDocStructureRule) As ComReleaser(Of Galtarix.Cascade.Project.ICscDocStructureRule)
        ' A Cascade type absent from this list has no overload of its own. To get a releaser typed
        ' as exactly that type, call the generic form with it as the type argument and accept its
        ' CType conversion.
        Return ComReleaser(Of Galtarix.Cascade.Project.ICscDocStructureRule).Wrap(comObject)
    End Function

#End Region
End Module
End Namespace
