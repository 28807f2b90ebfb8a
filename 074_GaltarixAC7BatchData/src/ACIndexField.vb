' Wraps one index-field element of the batch data, caching its attributes in fields when
' constructed and keeping those fields in step with the element afterwards. The properties and
' zone setters write a new value straight through to the element, and only when it differs from
' the cached copy. The two bulk-update functions work another way. They leave the element
' untouched, update only the cached fields, and return the changed attributes as name/value pairs
' for the caller to apply in bulk. Support for the "Valid" attribute is detected once and shared
' by every instance.
Imports Galtarix.Shared
Imports DBLiteOpt
Imports DBLiteOpt10BulkUpdate

Public Class ACIndexField
   Implements IDisposable
   Private _disposed As Boolean = False

    Private m_Name As String

   Private m_Value As String

   Private m_PageNumber As Integer

   Private m_Confidence As Integer

   Private m_ZoneTop As Integer

   Private m_ZoneWidth As Integer

   Private m_ZoneHeight As Integer

   Private m_ZoneLeft As Integer

   Private m_AutoIndexed As Boolean

   ''' <summary>
   ''' Nullable so that "attribute absent or unsupported" (Nothing) is kept apart from an explicit
   ''' "0" or "1".
   ''' </summary>
   Private m_Valid As Boolean?

   ''' <summary>
   ''' The underlying element, which this object owns; Dispose releases it as a COM object, and
   ''' every setter below writes through it.
   ''' </summary>
   Private m_DataElement As ACDataElement

   Public Const XML_Collection As String = "IndexFields"
   Public Const XML_Name As String = "IndexField"

   Public Const ATTRIBVAL_Name As String = "Name"
   Public Const ATTRIBVAL_Value As String = "Value"
   Public Const ATTRIBVAL_PageNumber As String = "PageNumber"
   Public Const ATTRIBVAL_Confidence As String = "Confidence"
   Public Const ATTRIBVAL_ZoneTop As String = "ZoneTop"
   Public Const ATTRIBVAL_ZoneWidth As String = "ZoneWidth"
   Public Const ATTRIBVAL_ZoneHeight As String = "ZoneHeight"
   Public Const ATTRIBVAL_ZoneLeft As String = "ZoneLeft"
   Public Const ATTRIBVAL_AutoIndexed As String = "AutoIndexed"
   Public Const ATTRIBVAL_Valid As String = "Valid"

    ''' <summary>
    ''' Shared across all instances: the first COMException raised while reading "Valid" turns it
    ''' off for the rest of the process, so later instances skip the read and every writer skips
    ''' "Valid".
    ''' </summary>
    Private Shared sm_ValidSupported As Boolean = True

    Public Sub New(ByVal oIndexFieldElement As ACDataElement)
        m_DataElement = oIndexFieldElement
        m_Name = oIndexFieldElement.AttributeValue(ATTRIBVAL_Name)
        m_Value = oIndexFieldElement.AttributeValue(ATTRIBVAL_Value)
        m_PageNumber = oIndexFieldElement.AttributeValue(ATTRIBVAL_PageNumber)
        m_Confidence = oIndexFieldElement.AttributeValue(ATTRIBVAL_Confidence)
        m_ZoneTop = oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneTop)
        m_ZoneWidth = oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneWidth)
        m_ZoneHeight = oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneHeight)
        m_ZoneLeft = oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneLeft)
        ' Only the exact string "1" counts as true; "0", "true" or any other text becomes False.
        m_AutoIndexed = oIndexFieldElement.AttributeValue(ATTRIBVAL_AutoIndexed).Equals("1")

        ' If the read returns Nothing, m_Valid stays Nothing rather than False.
        If sm_ValidSupported Then
            Try
                Dim attrValid As String
                attrValid = oIndexFieldElement.AttributeValue(ATTRIBVAL_Valid)
                If Not IsNothing(attrValid) Then
                    m_Valid = attrValid.Equals("1")
                End If
            Catch e As Runtime.InteropServices.COMException
                ' The failure is swallowed, so construction still succeeds and only the Valid
                ' support is switched off.
                sm_ValidSupported = False
            End Try
        End If
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The COM element is released whether or not disposing is True; afterwards m_DataElement is
    ''' Nothing, so any setter that writes through it must not be called.
    ''' </summary>
    Private Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                ' Free other state (managed objects).
                m_Name = String.Empty
                m_Value = String.Empty
            End If

            If Not m_DataElement Is Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_DataElement)
                m_DataElement = Nothing
            End If
            _disposed = True
        End If
    End Sub

   Public Property AutoIndexed() As Boolean
      Get
         AutoIndexed = m_AutoIndexed
      End Get
        Set(ByVal value As Boolean)
            ' Compares with the cached value, so the element is written only on a real change and
            ' stored as "1" or "0", the same form the constructor reads.
            If m_AutoIndexed <> value Then
                If value Then
                    m_DataElement.AttributeValue(ATTRIBVAL_AutoIndexed) = "1"
                Else
                    m_DataElement.AttributeValue(ATTRIBVAL_AutoIndexed) = "0"
                End If
                m_AutoIndexed = value
            End If
        End Set
   End Property

   Public Property Confidence() As Integer
      Get
         Confidence = m_Confidence
      End Get
        Set(ByVal value As Integer)
            If m_Confidence <> value Then
                m_DataElement.AttributeValue(ATTRIBVAL_Confidence) = value
                m_Confidence = value
            End If
        End Set
   End Property

   Public ReadOnly Property ZoneTop() As Integer
      Get
         ZoneTop = m_ZoneTop
      End Get
   End Property

   ''' <summary>
   ''' Value arrives in pixels and is converted with the vertical resolution; the same pattern is
   ''' used by the other three zone setters (Left and Width take the horizontal resolution).
   ''' </summary>
   Public Sub SetZoneTop(ByVal Value As Integer, ByVal YRes As Integer)
      ' Convert to BMU to save in DB
      Value = Imaging.Pix2BMU(Value, YRes)
      ' The limit applies to the converted value: results of 1 to 3, or negative, are silently
      ' ignored; 0 is accepted so a zone can be cleared.
      If Value >= 4 Or Value = 0 Then
         If Not m_ZoneTop = Value Then
            m_DataElement.AttributeValue(ATTRIBVAL_ZoneTop) = Value
            m_ZoneTop = Value
         End If
      End If
   End Sub


   Public ReadOnly Property ZoneLeft() As Integer
      Get
         ZoneLeft = m_ZoneLeft
      End Get
   End Property

   Public Sub SetZoneLeft(ByVal Value As Integer, ByVal XRes As Integer)
      ' Convert to BMU to save in DB
      Value = Imaging.Pix2BMU(Value, XRes)
      If Value >= 4 Or Value = 0 Then
         If Not m_ZoneLeft = Value Then
            m_DataElement.AttributeValue(ATTRIBVAL_ZoneLeft) = Value
            m_ZoneLeft = Value
         End If
      End If
   End Sub

   Public ReadOnly Property ZoneWidth() As Integer
      Get
         ZoneWidth = m_ZoneWidth
      End Get
   End Property

   Public Sub SetZoneWidth(ByVal Value As Integer, ByVal XRes As Integer)
      ' Convert to BMU to save in DB
      Value = Imaging.Pix2BMU(Value, XRes)
      If Value >= 4 Or Value = 0 Then
         If Not m_ZoneWidth = Value Then
            m_DataElement.AttributeValue(ATTRIBVAL_ZoneWidth) = Value
            m_ZoneWidth = Value
         End If
      End If
   End Sub

   Public ReadOnly Property ZoneHeight() As Integer
      Get
         ZoneHeight = m_ZoneHeight
      End Get
   End Property

   Public Sub SetZoneHeight(ByVal Value As Integer, ByVal YRes As Integer)
      ' Convert to BMU to save in DB
      Value = Imaging.Pix2BMU(Value, YRes)
      If Value >= 4 Or Value = 0 Then  'odd but allow to set back to empty value
         If Not m_ZoneHeight = Value Then
            m_DataElement.AttributeValue(ATTRIBVAL_ZoneHeight) = Value
            m_ZoneHeight = Value
         End If
      End If
   End Sub


   Public Property PageNumber() As Integer
      Get
         PageNumber = m_PageNumber
      End Get
        Set(ByVal value As Integer)
            If m_PageNumber <> value Then
                m_DataElement.AttributeValue(ATTRIBVAL_PageNumber) = value
                m_PageNumber = value
            End If
        End Set
   End Property

   Public ReadOnly Property Name() As String
      Get
         Name = m_Name
      End Get
   End Property

   ''' <summary>
   ''' Reads come from the cache and writes go through to the element, so the two stay identical
   ''' only while every change goes through this setter.
   ''' </summary>
   Public Property Value() As String
      Get
         Value = m_Value
      End Get
        Set(ByVal value As String)
            If m_Value <> value Then
                'Note: Backslashes are now disabled as special ParamClip characters in IndexField values.
                'Therefore, they are no longer replaced by "\b", as was previously done here.
                m_DataElement.AttributeValue(ATTRIBVAL_Value) = value
                m_Value = value
            End If
        End Set
   End Property

   ''' <summary>
   ''' Write-only: the current flag can only be seen through the "Valid" attribute of the element
   ''' itself.
   ''' </summary>
   Public WriteOnly Property Valid() As Boolean?
      Set(ByVal value As Boolean?)
         ' Nullable.Equals treats two Nothing values as equal, so setting Nothing over Nothing
         ' writes nothing; when Valid is unsupported the cache is left unchanged too.
         If Not Nullable.Equals(m_Valid, value) AndAlso sm_ValidSupported Then
            If value.HasValue Then
               m_DataElement.AttributeValue(ATTRIBVAL_Valid) = IIf(value.Value, "1", "0").ToString
            Else
               m_DataElement.AttributeValue(ATTRIBVAL_Valid) = Nothing
            End If
            m_Valid = value
         End If
      End Set
   End Property

   Public ReadOnly Property ACDataElement() As ACDataElement
      Get
         ACDataElement = m_DataElement
      End Get
   End Property

   ''' <summary>
   ''' Returns Nothing when newValue equals the cached value, even if newValid differs, because the
   ''' Valid flag is only sent along with a text change. Example: cached "A", newValue "B", m_Valid
   ''' Nothing, table "Items" row 3 gives Value, Valid, Name, TableName and RowNumber pairs.
   ''' </summary>
   Public Function CreateFieldValueOnlyForBulkUpdate(ByVal tableName As String, ByVal tableRow As Integer, ByVal fieldName As String, ByVal newValue As String, ByVal newValid As Boolean) As AttributeValueColl
      CreateFieldValueOnlyForBulkUpdate = New AttributeValueColl
      If m_Value <> newValue Then
         CreateFieldValueOnlyForBulkUpdate.Add(CreateAttribute(ATTRIBVAL_Value, newValue))
         m_Value = newValue

         ' Also simultaneously modify the Valid flag to indicate that user has verified/validated text
         If m_Valid Is Nothing OrElse m_Valid.Value <> newValid Then
            ' Runs only inside the text-change branch, so Valid is never sent alone.
            If sm_ValidSupported Then
               CreateFieldValueOnlyForBulkUpdate.Add(CreateBoolAttribute(ATTRIBVAL_Valid, newValid))
               m_Valid = newValid
            End If
         End If

         ' Only if user has modified the text value of the field, ...
         CreateFieldValueOnlyForBulkUpdate.Add(CreateAttribute(ATTRIBVAL_Name, fieldName))
         ' TableName and RowNumber are sent only for table fields; a non-table field sends just
         ' its Name next to the changed attributes.
         If Not String.IsNullOrEmpty(tableName) Then
            CreateFieldValueOnlyForBulkUpdate.Add(CreateAttribute("TableName", tableName))
            CreateFieldValueOnlyForBulkUpdate.Add(CreateIntegerAttribute("RowNumber", tableRow))
         End If
      Else
         CreateFieldValueOnlyForBulkUpdate = Nothing
      End If
   End Function

   ''' <summary>
   ''' Compares each new value with the cached one and adds a pair only for real differences,
   ''' updating the cache as it goes but never the element. The zone arguments are pixels and are
   ''' converted with the given resolutions before comparison.
   ''' </summary>
   Public Function CreateFieldForBulkUpdate(ByVal tableName As String, ByVal tableRow As Integer, ByVal fieldName As String, ByVal newValue As String, ByVal newPageNumber As Integer, ByVal newConfidence As Integer, ByVal newAutoIndexed As Boolean, ByVal newZoneLeft As Integer, ByVal newZoneTop As Integer, ByVal newZoneWidth As Integer, ByVal newZoneHeight As Integer, ByVal xRes As Integer, ByVal yRes As Integer, ByVal newValid As Boolean) As AttributeValueColl
      CreateFieldForBulkUpdate = New AttributeValueColl
      If m_Value <> newValue Then
         CreateFieldForBulkUpdate.Add(CreateAttribute(ATTRIBVAL_Value, newValue))
         m_Value = newValue
      End If
      If m_PageNumber <> newPageNumber Then
         CreateFieldForBulkUpdate.Add(CreateIntegerAttribute(ATTRIBVAL_PageNumber, newPageNumber))
         m_PageNumber = newPageNumber
      End If
      If m_Confidence <> newConfidence Then
         CreateFieldForBulkUpdate.Add(CreateIntegerAttribute(ATTRIBVAL_Confidence, newConfidence))
         m_Confidence = newConfidence
      End If
      If m_AutoIndexed <> newAutoIndexed Then
         CreateFieldForBulkUpdate.Add(CreateBoolAttribute(ATTRIBVAL_AutoIndexed, newAutoIndexed))
         m_AutoIndexed = newAutoIndexed
      End If

      ' Left and width use the horizontal resolution, top and height the vertical one, matching
      ' the single zone setters.
      CreateZoneAttribute(CreateFieldForBulkUpdate, newZoneLeft, xRes, ATTRIBVAL_ZoneLeft, m_ZoneLeft)
      CreateZoneAttribute(CreateFieldForBulkUpdate, newZoneWidth, xRes, ATTRIBVAL_ZoneWidth, m_ZoneWidth)
      CreateZoneAttribute(CreateFieldForBulkUpdate, newZoneTop, yRes, ATTRIBVAL_ZoneTop, m_ZoneTop)
      CreateZoneAttribute(CreateFieldForBulkUpdate, newZoneHeight, yRes, ATTRIBVAL_ZoneHeight, m_ZoneHeight)

      ' While m_Valid is Nothing (never read, or absent), this always adds a Valid pair when
      ' supported, so such a field always yields a non-Nothing result.
      If m_Valid Is Nothing OrElse m_Valid.Value <> newValid Then
         If sm_ValidSupported Then
            CreateFieldForBulkUpdate.Add(CreateBoolAttribute(ATTRIBVAL_Valid, newValid))
            m_Valid = newValid
         End If
      End If

      ' Counted before Name and table details are added, so those identifying pairs alone never
      ' make the result non-Nothing.
      If CreateFieldForBulkUpdate.Count > 0 Then
         'If one or more modifications are necessary, add the Field Name to the collection
         CreateFieldForBulkUpdate.Add(CreateAttribute(ATTRIBVAL_Name, fieldName))
         If Not String.IsNullOrEmpty(tableName) Then
            ' Also add the tablename and tableRow number if necessary
            CreateFieldForBulkUpdate.Add(CreateAttribute("TableName", tableName))
            CreateFieldForBulkUpdate.Add(CreateIntegerAttribute("RowNumber", tableRow))
         End If
      Else
         'We didn't change a thing, so don't even put the field on the list.
         CreateFieldForBulkUpdate = Nothing
      End If
   End Function

   ''' <summary>
   ''' Unlike SetZoneTop and the other setters, the 4-or-0 limit here is tested on the pixel value
   ''' before conversion; member is ByRef so the caller's cached field is updated in place.
   ''' </summary>
   Private Shared Sub CreateZoneAttribute(ByVal oField As AttributeValueColl, ByVal value As Integer, ByVal dpi As Integer, ByVal attributeName As String, ByRef member As Integer)
      'Ensure that any ZONE that looks okay to the user (i.e. not too small) makes it into the DB
      If value >= 4 Or value = 0 Then
         ' The change test uses the converted value, so a pixel change that converts to the same
         ' stored value adds no pair.
         Dim bmuValue As Integer = Imaging.Pix2BMU(value, dpi)
         If member <> bmuValue Then
            If value >= 4 Or value = 0 Then
               oField.Add(CreateIntegerAttribute(attributeName, bmuValue))
               member = bmuValue
            End If
         End If
      End If
   End Sub

   ''' <summary>
   ''' The Integer is converted implicitly to the String parameter, e.g. 12 becomes "12".
   ''' </summary>
   Private Shared Function CreateIntegerAttribute(ByVal name As String, ByVal value As Integer) As NameValuePair
      CreateIntegerAttribute = CreateAttribute(name, value)
   End Function

   ''' <summary>
   ''' Stores booleans as "1" or "0", the form the constructor and IsColor-style readers compare
   ''' against.
   ''' </summary>
   Private Shared Function CreateBoolAttribute(ByVal name As String, ByVal value As Boolean) As NameValuePair
      CreateBoolAttribute = CreateAttribute(name, IIf(value, "1", "0"))
   End Function

   Private Shared Function CreateAttribute(ByVal name As String, ByVal value As String) As NameValuePair
      CreateAttribute = New NameValuePair
      CreateAttribute.Name = name
      CreateAttribute.Value = value
   End Function
End Class
