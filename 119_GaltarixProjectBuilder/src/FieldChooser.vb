' Manages the batch view's column list for a project, kept as XML in BatchViewFields.xml beside
' the project file. Create either reads that file or builds the default built-in columns, and it
' uses the defaults too when there is no file or the file's Version differs from FormatVersion.
' ShowDialog merges the stored renderers with the project's current regular, non-derived fields,
' lets the user pick and order them, and saves on OK. Render, both RenderFields overloads and
' ClearFields then use the shown renderers, in list order, to size, head and fill the columns.
' Project must be set before anything reads ProjectFields.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Validation
Imports Galtarix.Shared.WPF.Services
Public Class FieldChooser
    ''' <summary>
    ''' Names with this prefix mark built-in columns: GetDisplayName looks them up in
    ''' FieldChooser_lng, and RenderFields and ClearFields never write into them.
    ''' </summary>
    Private Const PreFix As String = "@"

    Private Const FileNameName As String = "@Filename"
    Private Const ClassNameName As String = "@Classname"
    Private Const ConfidenceName As String = "@Confidence"
    Private Const AssignedClassName As String = "@AssignedClass"
    Private Const FallbackReason As String = "@FallbackReason"
    Private Const FallbackEngineName As String = "@FallbackEngineName"
    Private Const DpiResolution As String = "@DpiResolution"
    Private Const PixelResolution As String = "@PixelResolution"
    Private Const BitsPerPixel As String = "@BitsPerPixel"

    Private Const DefaultWidth As Int32 = 100

    Private Const BatchViewFieldsXml As String = "BatchViewFields.xml"

    ''' <summary>
    ''' Save stamps this into the Version attribute. Create discards a file whose Version differs,
    ''' so a file saying "6.0" is replaced by the default columns and the stored choice is lost.
    ''' </summary>
    Private Const FormatVersion As String = "7.0"

    ''' <summary>
    ''' Shared by all instances. It is built on first use by CreateSerializer and then reused by
    ''' Create and Save.
    ''' </summary>
    Private Shared _serializer As XmlSerializer = Nothing

    Private _project As CscProject = Nothing

    Private _fileName As String = String.Empty

    ''' <summary>
    ''' List order is column order in the batch view. Fixed entries stay even when the project has
    ''' no field of that name.
    ''' </summary>
    Private _fieldRenderers As List(Of FieldRenderer) = New List(Of FieldRenderer)()

    ''' <summary>
    ''' Cache of field name to display name (both are the same text here), sorted by name. Nothing
    ''' means it is not loaded yet.
    ''' </summary>
    Private _projectFields As SortedDictionary(Of String, String) = Nothing
    Private _version As String

    Private Sub New()
    End Sub

    Public WriteOnly Property Project() As CscProject
        Set(ByVal value As CscProject)
            _project = value
        End Set
    End Property

    ''' <summary>
    ''' Create sets this. Save writes nothing while it is empty.
    ''' </summary>
    Private WriteOnly Property FileName() As String
        Set(ByVal value As String)
            _fileName = value
        End Set
    End Property

    ''' <summary>
    ''' The setter lets deserialization replace the whole list with the stored one.
    ''' </summary>
    <XmlArray("FieldRenderers")>
    <XmlArrayItem("FieldRenderer", GetType(FieldRenderer))>
    Public Property FieldRenderers() As List(Of FieldRenderer)
        Get
            Return _fieldRenderers
        End Get
        Set(ByVal value As List(Of FieldRenderer))
            _fieldRenderers = value
        End Set
    End Property

    <XmlAttribute("Version")>
    Public Property Version() As String
        Get
            Return _version
        End Get
        Set(ByVal value As String)
            _version = value
        End Set
    End Property

    Public Shared Function Create(ByVal project As CscProject) As FieldChooser
        CreateSerializer()

        Dim filePath As String = String.Empty
        Dim useExistingFile = False

        ' Without a project or a project file name, filePath stays empty. The chooser then gets
        ' the defaults, and Save never writes.
        If project IsNot Nothing AndAlso Not String.IsNullOrEmpty(project.FileName) Then
            filePath = BuildFileName(project)

            If IO.File.Exists(filePath) Then
                useExistingFile = True
            End If
        End If

        Dim chooser As FieldChooser = Nothing

        If Not useExistingFile Then
            chooser = New FieldChooser()
            chooser.AddFixFields()
        Else
            ' Malformed XML makes Deserialize throw, and Create does not catch it.
            Using textReader As TextReader = New StreamReader(filePath)
                chooser = DirectCast(_serializer.Deserialize(textReader), FieldChooser)
            End Using

            ' A file with no Version attribute, or one from another format, is replaced by the
            ' defaults.
            If chooser.Version Is Nothing Or chooser.Version <> FormatVersion Then
                chooser = New FieldChooser()
                chooser.AddFixFields()
            End If
        End If

        ' Project has no getter and FileName is private, so neither is part of the XML. Both are
        ' set here on either path.
        chooser.Project = project
        chooser.FileName = filePath

        Return chooser
    End Function

    Public Function ShowDialog(Optional ByVal metaWindow As IMetaWindow = Nothing) As Boolean
        ' Dropping the cache makes the next access rebuild it, so fields added to or removed from
        ' the project since the last call are seen.
        _projectFields = Nothing

        Dim fieldNames = ProjectFields.Keys.ToList()
        Dim dialog As FieldChooserDialog = New FieldChooserDialog()

        If metaWindow IsNot Nothing Then
            metaWindow.SetOwnerForm(dialog)
        End If

        Dim fieldItems As CheckedListBox.ObjectCollection = dialog.FieldItems

        ' Stored renderers keep their order. Fixed ones always appear, and others appear only
        ' while the project still has that field. Each matched name is removed so the loop below
        ' skips it. Example: stored [@Filename, Amount, Old] with project fields {Amount, Date}
        ' gives @Filename, Amount, Date, and Old is dropped.
        For Each renderer As FieldRenderer In _fieldRenderers
            If renderer.Fixed Then
                ' Each item holds a new FieldRenderer built from the stored one, so the dialog
                ' works on those objects. _fieldRenderers is replaced only on OK.
                fieldItems.Add(New FieldItem(GetDisplayName(renderer), New FieldRenderer(renderer)), renderer.Show)
            ElseIf fieldNames.Contains(renderer.Name) Then
                fieldItems.Add(New FieldItem(GetDisplayName(renderer), New FieldRenderer(renderer)), renderer.Show)
                fieldNames.Remove(renderer.Name)
            End If
        Next

        ' Project fields not stored yet are appended in sorted name order, checked per the default
        ' Show of FieldRenderer(name).
        For Each field As String In fieldNames
            Dim renderer As FieldRenderer = New FieldRenderer(field)
            fieldItems.Add(New FieldItem(GetDisplayName(renderer), New FieldRenderer(renderer)), renderer.Show)
        Next

        ' Only OK together with dialog.Modified rewrites the list. The renderers are taken in the
        ' dialog's final item order, and then the file is saved.
        If dialog.ShowDialog() = DialogResult.OK AndAlso dialog.Modified Then
            _fieldRenderers.Clear()

            For Each item As FieldItem In dialog.FieldItems
                _fieldRenderers.Add(item.FieldRenderer)
            Next

            Save()

            ShowDialog = True
        Else
            ShowDialog = False
        End If

        ' The dialog is disposed on both paths. The result was set earlier by assigning to the
        ' function name.
        dialog.Dispose()
    End Function

    ''' <summary>
    ''' Serializes the whole object, meaning FieldRenderers and Version. Without a file name it only
    ''' stamps Version.
    ''' </summary>
    Public Sub Save()
        CreateSerializer()
        Version = FormatVersion

        If Not String.IsNullOrEmpty(_fileName) Then
            Dim textWriter As TextWriter = New StreamWriter(_fileName)

            _serializer.Serialize(textWriter, Me)
            textWriter.Close()
        End If
    End Sub

    Private ReadOnly Property ProjectFields() As SortedDictionary(Of String, String)
        Get
            LoadProjectFields()
            Return _projectFields
        End Get
    End Property

    ''' <summary>
    ''' Walks class IDs 0 to MaxClassId inclusive and skips IDs with no class. It keeps each
    ''' regular, non-derived field name once, even when several classes define it. With no project
    ''' set, reading MaxClassId fails.
    ''' </summary>
    Private Sub LoadProjectFields()
        If _projectFields Is Nothing Then
            _projectFields = New SortedDictionary(Of String, String)()

            For i As Integer = 0 To _project.MaxClassId
                Dim class_ As CscClass = _project.ClassByID(i)

                If class_ IsNot Nothing Then
                    For j = 0 To (class_.Fields.Count - 1)
                        Dim field As CscFieldDef = class_.Fields.Item(j)
                        If Not field.Derived AndAlso field.FieldType = CscExtractionFieldType.eExFldRegular Then
                            If Not _projectFields.ContainsKey(field.Name) Then
                                _projectFields.Add(field.Name, field.Name)
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    Private Shared Function BuildFileName(ByVal proj As CscProject) As String
        ' For example, a project file dir\x.prj gives dir\BatchViewFields.xml.
        Return Path.Combine(Path.GetDirectoryName(proj.FileName), BatchViewFieldsXml)
    End Function

    Private Shared Sub CreateSerializer()
        If _serializer Is Nothing Then
            ' FromTypes returns one serializer per type passed, so index 0 is the one for
            ' FieldChooser.
            _serializer = XmlSerializer.FromTypes(New Type() {GetType(FieldChooser)})(0)
        End If
    End Sub

    Private Function GetDisplayName(ByVal renderer As FieldRenderer) As String
        Dim displayName As String = String.Empty

        ' Known built-in names map to localized captions, such as "@Confidence" to
        ' FieldChooser_lng.Confidence. An unknown prefixed name, or an empty caption, falls
        ' through to the project lookup below and finally to the raw name.
        If renderer.Name.StartsWith(PreFix) Then
            Select Case renderer.Name
                Case FileNameName
                    displayName = FieldChooser_lng.Filename
                Case ClassNameName
                    displayName = FieldChooser_lng.Classname
                Case ConfidenceName
                    displayName = FieldChooser_lng.Confidence
                Case AssignedClassName
                    displayName = FieldChooser_lng.AssignedClass
                Case FallbackReason
                    displayName = FieldChooser_lng.FallbackReason
                Case FallbackEngineName
                    displayName = FieldChooser_lng.FallbackEngineName
                Case DpiResolution
                    displayName = FieldChooser_lng.DpiResolution
                Case PixelResolution
                    displayName = FieldChooser_lng.PixelResolution
                Case BitsPerPixel
                    displayName = FieldChooser_lng.Bitonalize_BitsPerPixel
            End Select

            If Not String.IsNullOrEmpty(displayName) Then
                Return displayName
            End If
        End If

        If ProjectFields.ContainsKey(renderer.Name) Then
            displayName = ProjectFields(renderer.Name)
        Else
            displayName = renderer.Name
        End If

        Return displayName
    End Function

    ''' <summary>
    ''' These are the default columns, all fixed. Filename and AssignedClass are locked, the first
    ''' four are shown, and Confidence is a Percent column. Widths are 150 for Filename, 200 for
    ''' FallbackReason and DefaultWidth for the rest.
    ''' </summary>
    Private Sub AddFixFields()
        Add(FileNameName, True, True, 150, True)
        Add(ClassNameName, False, True, DefaultWidth, True)
        Add(ConfidenceName, False, True, DefaultWidth, ColumnType.Percent, True)
        Add(AssignedClassName, True, True, DefaultWidth, True)
        Add(FallbackReason, False, False, 200, True)
        Add(FallbackEngineName, False, False, DefaultWidth, True)
        Add(DpiResolution, False, False, DefaultWidth, True)
        Add(PixelResolution, False, False, DefaultWidth, True)
        Add(BitsPerPixel, False, False, DefaultWidth, True)
    End Sub

    ''' <summary>
    ''' Same as the overload below, with ColumnType.None.
    ''' </summary>
    Private Sub Add(ByVal name As String, ByVal lock As Boolean, ByVal show As Boolean, ByVal width As Int32, ByVal fixed As Boolean)
        Add(name, lock, show, width, ColumnType.None, fixed)
    End Sub

    Private Sub Add(ByVal name As String, ByVal lock As Boolean, ByVal show As Boolean, ByVal width As Int32, ByVal colType As ColumnType, ByVal fixed As Boolean)
        _fieldRenderers.Add(New FieldRenderer(name, lock, show, width, colType, fixed))
    End Sub

    ''' <summary>
    ''' The chooser of a project for the file lists, which name their column captions from their own resources
    ''' (the chooser names them from FieldChooser_lng).
    ''' </summary>
    Public Shared Function Create(ByVal project As CscProject, ByVal resourceManager As System.Resources.ResourceManager) As FieldChooser
        Return Create(project)
    End Function

    ''' <summary>The renderers of the columns that the batch view shows, in column order.</summary>
    Private ReadOnly Property ShownRenderers() As List(Of FieldRenderer)
        Get
            ' The filter keeps list order and builds a new list on each access, so callers copy it
            ' to a local before looping.
            Return _fieldRenderers.Where(Function(r) r.Show).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Gives the batch view one column per shown renderer, headed by the renderers' captions; bResetColumns
    ''' starts the columns anew.
    ''' </summary>
    Public Sub Render(ByVal batchView As BatchView, ByVal bResetColumns As Boolean)
        Dim shown As List(Of FieldRenderer) = ShownRenderers
        ' Column i is headed by shown renderer i. The captions are joined by tabs, so two shown
        ' renderers give a header of the form "A<tab>B".
        batchView.ColumnCount = shown.Count
        batchView.HeaderText = String.Join(vbTab, shown.Select(Function(r) GetDisplayName(r)))
    End Sub

    ''' <summary>
    ''' Writes the values of the project fields of a document into its row of the batch view (index -1: the
    ''' document's own row).
    ''' </summary>
    Public Sub RenderFields(ByVal xDocInfo As CscXDocInfo, ByVal batchView As BatchView, ByVal index As Integer)
        If xDocInfo Is Nothing Then Exit Sub
        ' A negative index is resolved to the document's own row via GetIndexOfObject.
        If index < 0 Then index = batchView.GetIndexOfObject(xDocInfo, True)
        Dim xDoc As CscXDocument = xDocInfo.XDocument
        Dim shown As List(Of FieldRenderer) = ShownRenderers
        For column As Integer = 0 To shown.Count - 1
            Dim name As String = shown(column).Name
            ' Column numbers are positions in the shown list, as in Render. Built-in columns and
            ' fields missing on the document keep their current text.
            If Not name.StartsWith(PreFix) AndAlso xDoc.Fields.Exists(name) Then
                batchView.SetCellText(index, column, xDoc.Fields.ItemByName(name).Text)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the values of the project fields of a document into the column texts of its new row (the batch
    ''' view asks for them as it adds the row); the arrays grow to the shown columns.
    ''' </summary>
    Public Sub RenderFields(ByVal xDocInfo As CscXDocInfo, ByRef sColumnText() As String, ByRef oCellPictures() As Object)
        Dim shown As List(Of FieldRenderer) = ShownRenderers
        ' ReDim Preserve only grows the arrays. With 3 shown columns, a 1-element array becomes 3
        ' elements long with element 0 kept. The sizing happens before the xDocInfo check, so the
        ' caller gets sized arrays even without a document.
        If sColumnText Is Nothing OrElse sColumnText.Length < shown.Count Then ReDim Preserve sColumnText(shown.Count - 1)
        If oCellPictures Is Nothing OrElse oCellPictures.Length < shown.Count Then ReDim Preserve oCellPictures(shown.Count - 1)
        If xDocInfo Is Nothing Then Exit Sub
        Dim xDoc As CscXDocument = xDocInfo.XDocument
        For column As Integer = 0 To shown.Count - 1
            Dim name As String = shown(column).Name
            ' Only sColumnText is filled, and oCellPictures is just sized.
            If Not name.StartsWith(PreFix) AndAlso xDoc.Fields.Exists(name) Then
                sColumnText(column) = xDoc.Fields.ItemByName(name).Text
            End If
        Next
    End Sub

    ''' <summary>Empties the project field columns of a row of the batch view.</summary>
    Public Sub ClearFields(ByVal batchView As BatchView, ByVal index As Integer)
        Dim shown As List(Of FieldRenderer) = ShownRenderers
        For column As Integer = 0 To shown.Count - 1
            ' Built-in columns keep their text.
            If Not shown(column).Name.StartsWith(PreFix) Then batchView.SetCellText(index, column, "")
        Next
    End Sub

    ''' <summary>The user changed a column width: the column choice is stored again.</summary>
    Public Sub OnWidthChanged(ByVal batchView As BatchView)
        ' Save rewrites the whole chooser file, and batchView is not read.
        Save()
    End Sub

End Class
