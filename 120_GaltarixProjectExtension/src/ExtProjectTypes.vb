' Defines the model types a project extension builds on, plus helpers for its dialogs and status
' displays. FieldGroup keeps an ordered set of Field objects keyed by field name, changes it, and
' then reports each add, delete, rename or move to its parent FieldGroups through the On...
' callbacks. A Field takes its IsTable flag from its definition's field type. clsInvoiceOptions
' bundles formatters, validations and extraction objects with a list of integer geo IDs.
' ProjectExt has shared helpers for captions, license text, lock status and password prompts.
' XDocFields puts a document's fields in a list sorted by name.
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Cascade.Image
Imports Galtarix.Cascade.Extensions
Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.DocumentExtraction
Imports Galtarix.Cascade.InvoiceLoc
Imports Galtarix.ProjectExtension.clsProjectUtilities
Imports System.Collections.Generic

Imports Galtarix.IPP

Imports Galtarix.Cascade.ProjectExtension

''' <summary>
''' A named group whose fields live in a CscCollection keyed by field name. Each change is made to
''' that collection first and then reported to the parent FieldGroups.
''' </summary>
Public Class FieldGroup

    'local variable(s) to hold property value(s)
    Private m_oXDoc As CscXDocument
    ''' <summary>
    ''' Set through SetParent. Rename, Delete, AddField, DeleteField, RenameField and MoveField all
    ''' call through it, so SetParent must run before any of them.
    ''' </summary>
    Private m_Parent As FieldGroups
    Private m_Name As System.String
    Private m_Hidden As Boolean = False
    ''' <summary>
    ''' Created on demand only by AddField or the Fields setter. GetVisibleFieldCount, DeleteField,
    ''' RenameField, GetFieldListString and MoveField read it without a Nothing check, so one of
    ''' those two must run first.
    ''' </summary>
    Private m_Fields As CscCollection
    Private m_BaseClass As CscClass
    ''' <summary>
    ''' Stored by SetBaseClass and passed to IsTrainable whenever a field's Trainable flag is
    ''' computed.
    ''' </summary>
    Private m_cscProject As CscProject
    Private m_InternalIndex As Integer
    Private m_ControlIndex As Integer

    Friend Sub SetParent(ByVal oFieldGroups As FieldGroups)
        m_Parent = oFieldGroups
    End Sub

    ''' <summary>
    ''' Walks the 1-based collection and counts the fields whose definition has ShowInTrainingDialog
    ''' set. For example, three fields flagged True, False, True give 2.
    ''' </summary>
    Public Function GetVisibleFieldCount() As Integer
        Dim nFields As Integer = 0
        Dim i As Integer
        Dim nCount As Integer = m_Fields.Count
        For i = 1 To nCount
            ' The item is cast to Field, and its FieldDef is then cast to ICscFieldDef, because
            ' ShowInTrainingDialog is read through that interface.
            If (CType(CType(m_Fields.ItemByIndex(i), Field).FieldDef, ICscFieldDef).ShowInTrainingDialog) Then nFields = nFields + 1
        Next i
        GetVisibleFieldCount = nFields
    End Function


    ''' <summary>
    ''' m_Name is not assigned here; the old and new names go to the parent's OnFieldGroupRenamed.
    ''' If the parent already has a group with the new name, the call does nothing and raises no
    ''' error.
    ''' </summary>
    Public Sub Rename(ByVal sNewName As String)
        If (Not m_Parent.FieldGroupNameExists(sNewName)) Then
            m_Parent.OnFieldGroupRenamed(m_Name, sNewName)
        End If
    End Sub

    ''' <summary>
    ''' Deleting is left to the parent. If it returns False, that becomes an exception with the
    ''' localized error text.
    ''' </summary>
    Public Sub Delete()
        If (Not m_Parent.OnFieldGroupDeleted(Name)) Then
            Throw New System.Exception(clsFieldGroups_lng.ErrorDeletingFieldGroup)
        End If
    End Sub

    ''' <summary>
    ''' Puts the group name on the field and works out its Trainable flag against the stored
    ''' project. The field is then added under its name as key, and the value returned by Add
    ''' becomes the field's InternalIndex. That index is also the return value. The parent is
    ''' notified last.
    ''' </summary>
    Public Function AddField(ByVal oField As Field) As Integer
        oField.GroupName = m_Name
        oField.Trainable = oField.FieldDef.IsTrainable(m_cscProject)

        If m_Fields Is Nothing Then
            m_Fields = New CscCollection
        End If

        oField.InternalIndex = m_Fields.Add(oField, oField.Name)
        m_Parent.OnFieldInserted(Name, oField)

        Return oField.InternalIndex
    End Function

    ''' <summary>
    ''' Removes the field by its name key and then notifies the parent. The InternalIndex values of
    ''' the remaining fields are not renumbered here.
    ''' </summary>
    Public Sub DeleteField(ByVal sFieldName As String)
        m_Fields.Remove(sFieldName)
        m_Parent.OnFieldDeleted(Name, sFieldName)
    End Sub

    ''' <summary>
    ''' The collection is keyed by name, so renaming rebuilds it. Each field is copied in order, and
    ''' only the matching field gets the new name and key. For example, A, B, C with B renamed to X
    ''' becomes A, X, C keyed by A, X, C.
    ''' </summary>
    Public Sub RenameField(ByVal sOldFieldName As String, ByVal sNewFieldName As String)

        Dim oField As Field
        Dim oFields As CscCollection
        Dim nField As Integer

        oFields = New CscCollection()
        Dim nCount As Integer = m_Fields.Count
        For nField = 1 To nCount
            oField = CType(m_Fields.ItemByIndex(nField), Field)
            If (oField.Name = sOldFieldName) Then
                oField.Name = sNewFieldName
            End If
            oFields.Add(oField, oField.Name)
        Next

        ' The swap happens only after the loop, so the collection being iterated is never changed
        ' during the loop. InternalIndex values are not refreshed to match the new collection.
        m_Fields = oFields

        m_Parent.OnFieldRenamed(Name, sOldFieldName, sNewFieldName)

    End Sub

    Public Property XDoc() As CscXDocument
        Get
            Return m_oXDoc
        End Get
        Set(ByVal Value As CscXDocument)
            m_oXDoc = Value
        End Set
    End Property

    ''' <summary>
    ''' Trainability depends on the project, so any fields already added get their Trainable flag
    ''' recomputed against the new project.
    ''' </summary>
    Public Sub SetBaseClass(ByVal cscProject As CscProject, ByVal oBaseClass As CscClass)

        m_cscProject = cscProject
        m_BaseClass = oBaseClass

        If m_Fields IsNot Nothing Then
            Dim nCount As Integer = m_Fields.Count
            For i = 1 To nCount
                Dim oField As Field = CType(m_Fields.ItemByIndex(i), Field)
                oField.Trainable = oField.FieldDef.IsTrainable(m_cscProject)
            Next
        End If
    End Sub

    Public Property Name() As System.String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As System.String)
            m_Name = Value
        End Set
    End Property

    Public Property Fields() As CscCollection
        Get
            Return m_Fields
        End Get
        Set(ByVal Value As CscCollection)
            m_Fields = Value
        End Set
    End Property

    Public Property Hidden() As Boolean
        Get
            Return m_Hidden
        End Get
        Set(ByVal Value As Boolean)
            m_Hidden = Value
        End Set
    End Property

    Public Property InternalIndex() As Integer
        Get
            Return m_InternalIndex
        End Get
        Set(ByVal Value As Integer)
            m_InternalIndex = Value
        End Set
    End Property

    Public Property ControlIndex() As Integer
        Get
            Return m_ControlIndex
        End Get
        Set(ByVal Value As Integer)
            m_ControlIndex = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds the separator after every name and then cuts the last one off. For example, A and B
    ''' with ", " give "A, B, " and then "A, B". An empty group gives "".
    ''' </summary>
    Public Function GetFieldListString(ByVal sSeparator As String) As String

        Dim nField As Integer
        Dim oField As Field
        Dim sFieldString As String = ""

        Dim nCount As Integer = m_Fields.Count
        For nField = 1 To nCount
            oField = CType(m_Fields.ItemByIndex(nField), Field)
            sFieldString = sFieldString & oField.Name & sSeparator
        Next

        If sFieldString.Length > 0 Then
            sFieldString = sFieldString.Substring(0, sFieldString.Length - sSeparator.Length)
        End If

        GetFieldListString = sFieldString
    End Function

    ''' <summary>
    ''' Indexes are 1-based and must lie between 1 and Count, or an exception with a localized
    ''' message is thrown. After the move, the parent gets only the group name, not the two
    ''' positions.
    ''' </summary>
    Public Sub MoveField(ByVal nFromIndex As Integer, ByVal nToIndex As Integer)
        If nFromIndex > m_Fields.Count Or nToIndex > m_Fields.Count Or nFromIndex < 1 Or nToIndex < 1 Then
            Throw New System.Exception(clsFieldGroups_lng.ErrorInvalidFieldIndex)
        End If

        m_Fields.MoveItem(nFromIndex, nToIndex)

        m_Parent.OnFieldMoved(Name)
    End Sub

End Class

''' <summary>
''' One field of a group: its definition, owning group name, trainability, indexes, and whether it
''' is a table field.
''' </summary>
Public Class Field

    Private m_FieldDef As CscFieldDef
    Private m_GroupName As String
    Private m_Name As String
    Private m_Trainable As Boolean = False
    ''' <summary>
    ''' Filled by FieldGroup.AddField from the index that the collection's Add returns.
    ''' </summary>
    Private m_InternalIndex As Integer
    Private m_ControlIndex As Integer
    Private m_bIsTable As Boolean = False

    ''' <summary>
    ''' Setting the definition reads Value.FieldType, so assigning Nothing throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Property FieldDef() As CscFieldDef
        Get
            Return m_FieldDef
        End Get
        Set(ByVal Value As CscFieldDef)
            m_FieldDef = Value
            ' IsTable is recomputed on every definition change. A value set through the IsTable
            ' setter holds only until the next FieldDef assignment.
            m_bIsTable = (Value.FieldType = CscExtractionFieldType.CscFieldTypeTable)
        End Set
    End Property

    Public Property GroupName() As String
        Get
            Return m_GroupName
        End Get
        Set(ByVal Value As String)
            m_GroupName = Value
        End Set
    End Property

    Public Property Trainable() As Boolean
        Get
            Return m_Trainable
        End Get
        Set(ByVal Value As Boolean)
            m_Trainable = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Public Property InternalIndex() As Integer
        Get
            Return m_InternalIndex
        End Get
        Set(ByVal Value As Integer)
            m_InternalIndex = Value
        End Set
    End Property

    Public Property ControlIndex() As Integer
        Get
            Return m_ControlIndex
        End Get
        Set(ByVal Value As Integer)
            m_ControlIndex = Value
        End Set
    End Property

    Public Property IsTable() As Boolean
        Get
            IsTable = m_bIsTable
        End Get
        Set(ByVal Value As Boolean)
            m_bIsTable = Value
        End Set
    End Property

End Class

''' <summary>
''' Option bag for invoice extraction. Formatters, validations and extraction objects are public
''' fields. The geo ID list is private and reached only through the index methods below.
''' </summary>
Public Class clsInvoiceOptions
    Public m_bShowDetails As Boolean
    Public m_MonthDictName As String
    Public m_DateFormatter As CscDateFormatter
    Public m_AmountFormatter As CscAmountFormatter

    'Invoice
    Public m_InvoiceDateVali As CscDateValidation
    Public m_OrderDateVali As CscDateValidation

    Public m_InvoiceNumberVali As CscRegExpValidation
    Public m_CustomerNumberVali As CscRegExpValidation
    Public m_VATIdVali As CscRegExpValidation
    Public m_OrderNumberVali As CscRegExpValidation

    Public m_InvoiceVali As CscInvoiceValidation

    ''' <summary>
    ''' Keeps insertion order and allows duplicates. Indexes are 0-based, and the List(Of Integer)
    ''' methods throw ArgumentOutOfRangeException for an index outside the list.
    ''' </summary>
    Private m_vGeoIDs As New List(Of Integer)


    'Amount
    Public m_oAmountLoc As CscGerAmountExtraction

    'Dates
    Public m_oDatesLoc As CscGerDatesExtraction

    'Orders
    Public m_oOrderLoc As CscGerOrderExtraction

    Public Function GetGeoIDCount() As Integer
        Return m_vGeoIDs.Count
    End Function

    Public Sub AddGeoID(ByVal GeoID As Integer)
        m_vGeoIDs.Add(GeoID)
    End Sub

    Public Function GetGeoID(ByVal index As Integer) As Integer
        Return m_vGeoIDs(index)
    End Function

    Public Sub DeleteGeoID(ByVal index As Integer)
        m_vGeoIDs.RemoveAt(index)
    End Sub

End Class

Public Class ProjectExt

    ''' <summary>
    ''' Tell the password dialog whether a read or write prompt has been shown before. They are
    ''' shared by all callers, become True after the first prompt, and go back to False only through
    ''' ResetPasswordFlags.
    ''' </summary>
    Private Shared m_bGetReadPassword As Boolean = False
    Private Shared m_bGetWritePassword As Boolean = False

    ''' <summary>
    ''' Fills the localized caption template with the type name and the object name. The overload
    ''' below leaves out the type.
    ''' </summary>
    Public Shared ReadOnly Property PropertyDlgCaption(ByVal sTypeName As String, ByVal sName As String) As String
        Get
            Dim sCaption As String
            sCaption = String.Format(clsProjectExt_lng.DlgCaptionProperties, sTypeName, sName)
            PropertyDlgCaption = sCaption
        End Get
    End Property

    Public Shared ReadOnly Property PropertyDlgCaption(ByVal sName As String) As String
        Get
            Dim sCaption As String
            sCaption = String.Format(clsProjectExt_lng.DlgCaptionPropertiesWithoutType, sName)
            PropertyDlgCaption = sCaption
        End Get
    End Property

    ''' <summary>
    ''' Checks each extractor that is not Nothing and whose Name equals the knowledge base type. It
    ''' collects that extractor's license serial numbers whose LicenseKB equals the knowledge base
    ''' name and joins them with ", ". For example, KBs X, Y, X with serials s1, s2, s3 and
    ''' knowledge base X give "s1, s3". Nothing is returned when none match.
    ''' </summary>
    Private Shared Function GetActivatedSerialNumbers(ByVal oKBInfo As CscKnowledgeBaseInfo, ByVal oAmountExtr As CscGerAmountExtraction, _
                                           ByVal oDateExtr As CscGerDatesExtraction, ByVal oOrderExtr As CscGerOrderExtraction) As String
        Dim sSerNrs As String = Nothing

        If oAmountExtr IsNot Nothing Then
            If oKBInfo.KnowledgeBaseType = oAmountExtr.Name Then
                For nIndex As Integer = 0 To oAmountExtr.LicenseSNCount - 1
                    If oAmountExtr.LicenseKB(nIndex) = oKBInfo.Name Then
                        ' Len returns 0 for Nothing, so the first match is assigned directly with
                        ' no leading separator.
                        If Len(sSerNrs) = 0 Then
                            sSerNrs = oAmountExtr.LicenseSerialNumber(nIndex)
                        Else
                            sSerNrs = sSerNrs & ", " & oAmountExtr.LicenseSerialNumber(nIndex)
                        End If
                    End If
                Next
            End If
        End If

        If oDateExtr IsNot Nothing Then
            If oKBInfo.KnowledgeBaseType = oDateExtr.Name Then
                For nIndex As Integer = 0 To oDateExtr.LicenseSNCount - 1
                    If oDateExtr.LicenseKB(nIndex) = oKBInfo.Name Then
                        If Len(sSerNrs) = 0 Then
                            sSerNrs = oDateExtr.LicenseSerialNumber(nIndex)
                        Else
                            sSerNrs = sSerNrs & ", " & oDateExtr.LicenseSerialNumber(nIndex)
                        End If
                    End If
                Next
            End If
        End If

        If oOrderExtr IsNot Nothing Then
            If oKBInfo.KnowledgeBaseType = oOrderExtr.Name Then
                For nIndex As Integer = 0 To oOrderExtr.LicenseSNCount - 1
                    If oOrderExtr.LicenseKB(nIndex) = oKBInfo.Name Then
                        If Len(sSerNrs) = 0 Then
                            sSerNrs = oOrderExtr.LicenseSerialNumber(nIndex)
                        Else
                            sSerNrs = sSerNrs & ", " & oOrderExtr.LicenseSerialNumber(nIndex)
                        End If
                    End If
                Next
            End If
        End If

        Return sSerNrs
    End Function

    ''' <summary>
    ''' Gives one of three texts: no protection, protected with no matching serial number
    ''' (activation needed), or activated with the serial numbers filled in.
    ''' </summary>
    Public Shared Function GetKBLicenseInfoString(ByVal oKnowledgeBaseInfo As CscKnowledgeBaseInfo, ByVal oAmountExtr As CscGerAmountExtraction, _
                                                  ByVal oDateExtr As CscGerDatesExtraction, ByVal oOrderExtr As CscGerOrderExtraction) As String
        Dim sLicenseInfo As String
        Dim sSerNr As String

        If oKnowledgeBaseInfo.IsLicenseProtected Then
            sSerNr = GetActivatedSerialNumbers(oKnowledgeBaseInfo, oAmountExtr, oDateExtr, oOrderExtr)

            If Len(sSerNr) = 0 Then
                sLicenseInfo = clsProjectExt_lng.Needs_activation
            Else
                sLicenseInfo = String.Format(clsProjectExt_lng.IsActivated, sSerNr)
            End If
        Else
            sLicenseInfo = clsProjectExt_lng.NoProtection
        End If

        Return sLicenseInfo
    End Function

    ''' <summary>
    ''' A write password that has not yet been entered shows the key icon. A project that is
    ''' otherwise read-only shows the lock icon. Every other case returns Nothing, meaning no icon.
    ''' </summary>
    Public Shared Function GetLockBitmap(ByVal oProject As CscProject) As Bitmap

        If oProject.HasWritePassword Then
            If oProject.WritePasswordEntered Then
                If oProject.ReadOnly Then
                    Return clsProjectExt_DNT.LockIcon.ToBitmap
                Else
                    Return Nothing
                End If
            Else
                Return clsProjectExt_DNT.KeyIcon.ToBitmap
            End If
        Else
            If oProject.ReadOnly Then
                Return clsProjectExt_DNT.LockIcon.ToBitmap
            Else
                Return Nothing
            End If
        End If
    End Function

    ''' <summary>
    ''' Follows the same decision as GetLockBitmap. The "unlocked" text appears only after the write
    ''' password has been entered on a writable project. A writable project with no password gives
    ''' "".
    ''' </summary>
    Public Shared Function GetLockString(ByVal oProject As CscProject) As String

        If oProject.HasWritePassword Then
            If oProject.WritePasswordEntered Then
                If oProject.ReadOnly Then
                    Return clsProjectExt_lng.LockedBecauseOpened
                Else
                    Return clsProjectExt_lng.Unlocked
                End If
            Else
                Return clsProjectExt_lng.Locked
            End If
        Else
            If oProject.ReadOnly Then
                Return clsProjectExt_lng.LockedBecauseOpened
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' sPassword starts as Nothing and is returned in whatever state Display leaves it. pvbCancel
    ''' is True only when the dialog returned Cancel. The shared flag becomes True whatever the
    ''' result, so later prompts pass True.
    ''' </summary>
    Public Shared Function GetWritePassword(ByRef pvbCancel As Boolean) As String
        Dim dlgPW As frmPassword
        Dim sPassword As String
        Dim DialogResult As System.Windows.Forms.DialogResult

        dlgPW = New frmPassword
        sPassword = Nothing
        DialogResult = dlgPW.Display(clsProjectExt_lng.Write_Protection_Password, sPassword, "WRITE", m_bGetWritePassword)
        dlgPW.Dispose()
        pvbCancel = (DialogResult = System.Windows.Forms.DialogResult.Cancel)
        m_bGetWritePassword = True
        GetWritePassword = sPassword
    End Function

    ''' <summary>
    ''' Same flow as GetWritePassword, with the read-protection caption, the "READ" mode and the
    ''' read flag.
    ''' </summary>
    Public Shared Function GetReadPassword(ByRef pvbCancel As Boolean) As String
        Dim dlgPW As frmPassword
        Dim sPassword As String
        Dim DialogResult As System.Windows.Forms.DialogResult

        dlgPW = New frmPassword
        sPassword = Nothing
        DialogResult = dlgPW.Display(clsProjectExt_lng.Read_Protection_Password, sPassword, "READ", m_bGetReadPassword)
        dlgPW.Dispose()
        pvbCancel = (DialogResult = System.Windows.Forms.DialogResult.Cancel)
        m_bGetReadPassword = True
        GetReadPassword = sPassword
    End Function
    ''' <summary>
    ''' Clears both prompt flags, so the next prompt of each kind passes False to the dialog again.
    ''' </summary>
    Public Shared Sub ResetPasswordFlags()
        m_bGetReadPassword = False
        m_bGetWritePassword = False
    End Sub
End Class

''' <summary>
''' Wraps a document's fields in a SortedList keyed by field name. Positional access therefore
''' follows name order, not the document's order.
''' </summary>
Public Class XDocFields

    Private m_XDocFields As SortedList(Of String, CscXDocField)
    Private m_FieldSource As eFieldSource

    Public ReadOnly Property XDocFields() As SortedList(Of String, CscXDocField)
        Get
            XDocFields = Me.m_XDocFields
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Count = m_XDocFields.Count
        End Get
    End Property

    ''' <summary>
    ''' The index is the position in the name-sorted list. For example, fields "Total" and "Date"
    ''' give Date at Item(0).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As CscXDocField
        Get
            Item = Me.m_XDocFields.Values(Index)
        End Get
    End Property

    ''' <summary>
    ''' Calls Clear on each wrapped CscXDocField, so the document's own field objects are reset. The
    ''' list keeps all of its entries.
    ''' </summary>
    Public Sub Clear()
        Dim i As Integer

        For i = 0 To Me.m_XDocFields.Count - 1
            Me.m_XDocFields.Values(i).Clear()
        Next
    End Sub

    ''' <summary>
    ''' Copies the fields in by 0-based position. SortedList.Add throws ArgumentException when two
    ''' fields share a name and ArgumentNullException for a Nothing name.
    ''' </summary>
    Public Sub New(ByVal oXDocFields As CscXDocFields, ByVal FieldSource As eFieldSource)
        Dim i As Integer
        Dim oXDocField As CscXDocField

        m_FieldSource = FieldSource

        m_XDocFields = New SortedList(Of String, CscXDocField)

        For i = 0 To oXDocFields.Count - 1
            oXDocField = oXDocFields.ItemByIndex(i)
            m_XDocFields.Add(oXDocField.Name, oXDocField)
        Next
    End Sub

End Class

''' <summary>
''' A copy of one document field's values, taken when it is built and updated by RefreshByXDocField.
''' </summary>
Public Class __XDocField__unused___

    Private m_Name As String
    Private m_Confidence As Double
    Private m_Valid As Boolean
    Private m_Text As String
    Private m_Left As Integer
    Private m_Top As Integer
    Private m_Width As Integer
    Private m_Height As Integer
    Private m_PageIndex As Integer
    Private m_Index As Integer
    Private m_FieldSource As eFieldSource

    Public ReadOnly Property Name() As String
        Get
            Name = m_Name
        End Get
    End Property

    Public ReadOnly Property Confidence() As Double
        Get
            Confidence = m_Confidence
        End Get
    End Property

    Public ReadOnly Property Valid() As Boolean
        Get
            Valid = m_Valid
        End Get
    End Property

    Public Property Text() As String
        Get
            Text = m_Text
        End Get
        Set(value As String)
            m_Text = value
        End Set
    End Property

    Public Property Left() As Integer
        Get
            Left = m_Left
        End Get
        Set(value As Integer)
            m_Left = value
        End Set
    End Property

    Public Property Top() As Integer
        Get
            Top = m_Top
        End Get
        Set(value As Integer)
            m_Top = value
        End Set
    End Property

    Public Property Width() As Integer
        Get
            Width = m_Width
        End Get
        Set(value As Integer)
            m_Width = value
        End Set
    End Property

    Public Property Height() As Integer
        Get
            Height = m_Height
        End Get
        Set(value As Integer)
            m_Height = value
        End Set
    End Property

    Public Property PageIndex() As Integer
        Get
            PageIndex = m_PageIndex
        End Get
        Set(value As Integer)
            m_PageIndex = value
        End Set
    End Property

    Public ReadOnly Property Index() As Integer
        Get
            Index = m_Index
        End Get
    End Property

    Public ReadOnly Property FieldSource() As eFieldSource
        Get
            FieldSource = m_FieldSource
        End Get
    End Property

    ''' <summary>
    ''' Copies every value again except Name and FieldSource, which stay as the constructor set
    ''' them.
    ''' </summary>
    Public Sub RefreshByXDocField(ByVal oXDocField As CscXDocField)

        m_Confidence = oXDocField.Confidence
        m_Valid = oXDocField.Valid
        m_Text = oXDocField.Text
        m_Left = oXDocField.Left
        m_Top = oXDocField.Top
        m_Width = oXDocField.Width
        m_Height = oXDocField.Height
        m_PageIndex = oXDocField.PageIndex
        m_Index = oXDocField.Index
    End Sub

    Public Sub New(ByVal oXDocField As CscXDocField, ByVal FieldSource As eFieldSource)

        m_Name = oXDocField.Name
        m_Confidence = oXDocField.Confidence
        m_Valid = oXDocField.Valid
        m_Text = oXDocField.Text
        m_Left = oXDocField.Left
        m_Top = oXDocField.Top
        m_Width = oXDocField.Width
        m_Height = oXDocField.Height
        m_PageIndex = oXDocField.PageIndex
        m_Index = oXDocField.Index
        m_FieldSource = FieldSource
    End Sub

    ''' <summary>
    ''' Geometry and page are set to -1, text to "", confidence to 0 and Valid to True. Name, Index
    ''' and FieldSource are kept.
    ''' </summary>
    Public Sub Clear()
        m_Confidence = 0.0
        m_Valid = True
        m_Text = ""
        m_Left = -1
        m_Top = -1
        m_Width = -1
        m_Height = -1
        m_PageIndex = -1
    End Sub

End Class
