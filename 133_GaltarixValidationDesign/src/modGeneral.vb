Option Strict On

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports System.Globalization
Imports System.ComponentModel

''' <summary>
''' Shared helpers for the validation form designer: language, dictionary and data-source lists,
''' control kind tests and rectangle handling.
''' </summary>
Friend Module modGeneral
    'Toolkey's for Toolbars.
    Public Const FIELD As String = "FieldTool_"
    Public Const FIELDLABEL As String = "FieldLabelTool_"
    Public Const VIEWER As String = "ViewerTool_"

    Public Const MOVETOTAB As String = "MoveToTabTool_"
    Public Const FROMGROUP As String = "FromGroup"
    Public Const TOOLKEY_CLASS As String = "CopyFromClass"
    Public Const TOOLKEY_INSTANCE As String = "CopyFromInstance"

    Public Const FIELDGROUP As String = "FieldGroup_"
    Public Const MOVETOGROUP As String = "MoveToGroupTool_"

    'Special values.
    Friend g_Dictionaries() As String
    Friend g_oProject As CscProject
    Friend g_bModified As Boolean
#Region " Language support "

#Region " Fill "

    ''' <summary>
    ''' Returns LanguagesCount + 1 entries. Index 0 is the default-language entry, and project
    ''' language i sits at index i + 1. For example, two project languages give three entries.
    ''' </summary>
    Public Function GetLanguageNames(ByVal oProject As CscProject) As String()

        Dim i As Integer
        ' The upper bound in VB is inclusive, which leaves room for the extra default entry at
        ' index 0.
        Dim asLanguages(0 To oProject.LanguagesCount) As String

        asLanguages(0) = GetLanguageEntry(String.Empty)
        For i = 0 To oProject.LanguagesCount - 1
            asLanguages(i + 1) = GetLanguageEntry(oProject.GetLanguage(i))
        Next i

        Return asLanguages

    End Function 'GetLanguageNames

    ''' <summary>
    ''' Nothing or an empty id maps to the default-language text. Any other id goes to
    ''' CultureInfo.GetCultureInfo, which throws CultureNotFoundException for an unknown culture
    ''' name.
    ''' </summary>
    Public Function GetLanguageEntry(ByVal languageId As String) As String

        If String.IsNullOrEmpty(languageId) Then
            Return My.Resources.clsMainSettings_lng.DefaultLanguage
        Else
            Return CultureInfo.GetCultureInfo(languageId).DisplayName
        End If

    End Function

#End Region

#End Region 'Language Support

#Region "Dictionaries"

    ''' <summary>
    ''' With zero dictionaries, ReDim to -1 yields an empty array rather than Nothing.
    ''' </summary>
    Public Function GetDictionaryNames(ByVal oProject As CscProject) As String()

        Dim i As Integer
        Dim asDictNames() As String

        'Pre-size array.
        ReDim asDictNames(oProject.Dictionaries.Count - 1)
        For i = 0 To oProject.Dictionaries.Count - 1
            asDictNames(i) = oProject.Dictionaries.Item(i).Name
        Next i


        Return asDictNames

    End Function


#End Region ' Dictionaries

#Region " Locators "

    ''' <summary>
    ''' Enum to distinct between SQL and Associative Lookup.
    ''' Normally this information can be acquired over the specific
    ''' table descendant from the CscDatabases class
    ''' </summary>
    ''' <remarks>do not compile together with enum from locatorextraction form
    ''' </remarks>
    Public Enum DbType
        SQL
        Fuzzy
    End Enum

    ''' <summary>
    ''' Lists only locators that resolve to a definition with a LocatorMethod and a table field
    ''' type. Returns Nothing, not an empty array, when none qualify.
    ''' </summary>
    Public Function GetDataSources(ByRef cls As CscClass) As String()

        Dim sDataSources() As String = Nothing
        Dim oLocDef As CscLocatorDef
        Dim i As Integer, j As Integer

        For i = 0 To cls.Locators.Count - 1
            oLocDef = GetLocatorDefinition(cls, cls.Locators.ItemByIndex(i).Name)
            If Not oLocDef Is Nothing Then
                If Not oLocDef.LocatorMethod Is Nothing Then
                    If oLocDef.FieldType = CscExtractionFieldType.cscExtractionFieldTable Then
                        j = j + 1
                        ' The array grows by one element per match, so j always equals its length.
                        ReDim Preserve sDataSources(j - 1)
                        sDataSources(j - 1) = oLocDef.Name
                    End If
                End If
            End If
        Next i

        Return sDataSources

    End Function 'GetDataSources

    ''' <summary>
    ''' Follows ParentClass while the locator is derived, fires no script event and has no method of
    ''' its own. Returns Nothing when the chain reaches a missing class or the name is absent.
    ''' </summary>
    Private Function GetLocatorDefinition(ByVal oClass As CscClass, ByVal sLoc As String) As CscLocatorDef
        'See if we have the locator.
        If Not oClass Is Nothing Then
            If oClass.Locators.ItemExists(sLoc) Then
                With oClass.Locators.ItemByName(sLoc)
                    'If it's derived and the method is not patched.
                    If .Derived Then
                        ' A derived locator that has either a script event or its own method
                        ' counts as overridden and is used as is.
                        If Not .FireScriptEvent AndAlso .LocatorMethod Is Nothing Then
                            Return GetLocatorDefinition(oClass.ParentClass, sLoc)
                        Else
                            Return .Self
                        End If
                     Else
                        Return .Self
                    End If
                End With
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets all fields of a database.
    ''' Supports all kinds of databases contained in the DatabaseType enum
    ''' The Locator Definition interface is also supported.
    ''' no enclosing [] are used
    ''' </summary>
    ''' <param name="db">datasource object (locator or database)</param>
    ''' <returns>array holding the names of the columns</returns>
    ''' <remarks></remarks>
    Public Function GetFields(ByVal db As CscDatabase) As String()
        ' Any DatabaseType not listed below yields an empty array.
        Dim memList As New List(Of String)()
        Select Case db.DatabaseType
            Case CscDatabaseType.cscDatabaseTypeDelimited
                For i As Integer = 0 To db.FieldCount - 1
                    memList.Add(db.FieldName(i))
                Next
            Case CscDatabaseType.cscDatabaseTypeODBC
                For i As Integer = 0 To db.FieldCount - 1
                    memList.Add(db.FieldName(i))
                Next
            Case CscDatabaseType.cscDatabaseTypeSQL
                Dim sqlTab As CscSQLDataTable = db.SQLTable
                Dim fld As CscSQLTableField
                Try
                    fld = sqlTab.FieldByIndex(0)
                Catch
                End Try
                For i As Integer = 0 To sqlTab.FieldCount() - 1
                    ' A column that throws is skipped, so the result can be shorter than
                    ' FieldCount and positions can drift from field indices.
                    Try
                        memList.Add(sqlTab.FieldByIndex(i).FieldName)
                    Catch
                    End Try
                Next
            Case CscDatabaseType.cscDatabaseTypeFuzzySearch
                Dim sAssoc As CscAssociativeSearchDatabase = db.AssociativeSearch
                Dim cc As Integer = sAssoc.ColumnCount
                For i As Integer = 0 To cc - 1
                    memList.Add(sAssoc.ColumnName(i))
                Next
        End Select

        Return memList.ToArray()

    End Function 'GetFields

    ''' <summary>
    ''' Gets all fields of a database.
    ''' Supports all kinds of databases contained in the DatabaseType enum
    ''' The Locator Definition interface is also supported.
    ''' no enclosing [] are used
    ''' </summary>
    ''' <param name="db">datasource object (locator or database)</param>
    ''' <returns>array holding the names of the columns</returns>
    ''' <remarks></remarks>
    Public Function GetFields(ByVal db As CscLocatorDef) As String()
        Dim memList As New List(Of String)
        ' Sub-fields that throw are skipped, so the result can hold fewer than SubFieldCount
        ' names.
        For i As Integer = 0 To db.SubFieldCount - 1
            Try
                memList.Add(db.SubFieldName(i))
            Catch
            End Try
        Next
        Return memList.ToArray()

    End Function 'GetFields

    ''' <summary>
    ''' Gets all fields of a database.
    ''' Supports all kinds of databases contained in the DatabaseType enum
    ''' but not the Locator Definition interface. Use the GetFields function for it.
    ''' seems to wrap [] around the name which should not be done
    ''' </summary>
    ''' <param name="prj">project object which holds the databases</param>
    ''' <param name="currentDbType">current database type for filtering</param>
    ''' <returns>array holding the names of the databases</returns>
    ''' <remarks>seems to wrap [] around the name which should not be done </remarks>
    Public Function GetDataSources(ByRef prj As CscProject, ByVal currentDbType As CscDatabaseType) As String()
        Dim counter As Integer
        Dim cntDatabases As Integer
        Dim dbType As CscDatabaseType
        Dim newName As String
        Dim sReturn() As String = Nothing

        cntDatabases = prj.Databases.Count
        ' Every database, the only checking is if the DB type matches the DB type of the DB calling
        ' this function. Normaly the DB type would be either SQL or OLEDB (MS "America" and Europe)
        ' or the associative Database
        If cntDatabases > 0 Then
            For i As Integer = 0 To cntDatabases - 1
                dbType = prj.Databases.Item(i).DatabaseType
                If dbType.Equals(currentDbType) Then
                    ' Grows by one per match; counter is the next free index.
                    ReDim Preserve sReturn(counter)
                    newName = prj.Databases.Item(i).Name
                    sReturn.SetValue(newName, counter)
                    counter += 1
                End If
            Next i
        End If
        Return sReturn

    End Function 'GetDataSources


#End Region ' Locators

#Region "Other Items"

    ''' <summary>
    ''' These tests compare runtime type names, not types. A subclass with a different name will not
    ''' match, and StartsWith also accepts any longer name with the same prefix.
    ''' </summary>
    Public Function IsGroup(ByVal c As Control) As Boolean
        Return c.GetType().Name.StartsWith("ValGroup")
    End Function

    ''' <summary>
    ''' Exact name match, so IsField is false for any type named differently, even one derived from
    ''' it.
    ''' </summary>
    Public Function IsField(ByVal c As Control) As Boolean
        Return c.GetType().Name.Equals("ValField")
    End Function

    Public Function IsButton(ByVal c As Control) As Boolean
        Return c.GetType().Name.StartsWith("ValButton")
    End Function

    ''' <summary>
    ''' Non-button controls reach End Function and get the default return of False.
    ''' </summary>
    Public Function IsDBLookupButton(ByVal c As Control) As Boolean
        If c.GetType().Name.StartsWith("ValButton") Then
            ' K2-4592: Change DB lookup button type (allow only database lookup buttons to be converted)
            If CType(CType(c, ValButton).GetValidationButton(), CscValidationButton).Type = CscValidationButtonType.cscButtonTypeDbLookup Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Function IsLabel(ByVal c As Control) As Boolean
        Return c.GetType().Name.StartsWith("ValLabel")
    End Function

    Public Function IsFieldLabel(ByVal c As Control) As Boolean
        Return c.GetType().Name.Equals("ValFieldLabel")
    End Function

    Public Function IsViewer(ByVal c As Control) As Boolean
        Return c.GetType().Name.StartsWith("ValViewer")
    End Function

    Public Function IsTable(ByVal c As Control) As Boolean
        Return c.GetType().Name.StartsWith("ValGrid")
    End Function

    ''' <summary>
    ''' Returns true if the passed in control is any of the new-style item controls.
    ''' </summary>
    ''' <param name="c"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsItem(ByVal c As Control) As Boolean
        ' Every type whose name starts with "Val" passes, so this covers all the kinds tested
        ' above.
        Return c.GetType().Name.StartsWith("Val")
    End Function

#End Region ' Other Items

#Region " Units "

    ''' <summary>
    ''' Pixels at a resolution (dpi) in millimetres, rounded: 100 pixels at 300 dpi give 8.
    ''' </summary>
    Public Function PixToMm(ByVal pixel As Integer, ByVal resolution As Integer) As Integer
        Return CInt(pixel / resolution * 25.4)
    End Function

    Public Function MmToPix(ByVal mm As Integer, ByVal resolution As Integer) As Integer
        Return CInt(mm / 25.4 * resolution)
    End Function

#End Region

#Region " Rectangle Functionality "

    ''' <summary>
    ''' Turns a rectangle with a negative width or height into the same area with positive size. For
    ''' example, (10,10,-4,6) becomes (6,10,4,6).
    ''' </summary>
    Public Function SwapCoords(ByVal r As Rectangle) As Rectangle

        Dim x As Integer, y As Integer, w As Integer, h As Integer

        If r.Width >= 0 Then
            x = r.Left
            w = r.Width
        Else
            x = r.Left + r.Width
            w = r.Width * -1
        End If
        If r.Height >= 0 Then
            y = r.Top
            h = r.Height
        Else
            y = r.Top + r.Height
            h = r.Height * -1
        End If
        Return New Rectangle(x, y, w, h)

    End Function

#End Region

#Region "Nested Classes"

    ''' <summary>
    ''' Font converter that hides GdiCharSet, GdiVerticalFont and Unit from the font's
    ''' sub-properties.
    ''' </summary>
    Public Class FilteredFontConverter
        Inherits System.Drawing.FontConverter

        Public Overrides Function GetProperties(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal value As Object,
            ByVal attributes() As System.Attribute) As PropertyDescriptorCollection

            ' Get the "normal" font properties from 
            ' the base converter...
            Dim descriptors As PropertyDescriptorCollection =
              MyBase.GetProperties(context, value, attributes)
            ' ... and remove the ones we don't like...
            Dim descriptor As PropertyDescriptor =
              descriptors.Find("GdiCharSet", True)
            ' Find ignores case here; a property the base converter did not supply is skipped.
            If Not descriptor Is Nothing Then
                descriptors.Remove(descriptor)
            End If
            descriptor = descriptors.Find("GdiVerticalFont", True)
            If Not descriptor Is Nothing Then
                descriptors.Remove(descriptor)
            End If
            descriptor = descriptors.Find("Unit", True)
            If Not descriptor Is Nothing Then
                descriptors.Remove(descriptor)
            End If
            Return descriptors
        End Function

        ''' <summary>
        ''' Returning True makes the font property expandable so the filtered sub-properties are
        ''' shown.
        ''' </summary>
        Public Overrides Function GetPropertiesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean

            Return True
        End Function
    End Class

#End Region

End Module
