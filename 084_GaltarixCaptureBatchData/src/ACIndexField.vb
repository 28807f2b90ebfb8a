' Keeps an in-memory copy of one index field's attributes, read from an IACDataElement, and sends
' changes back either straight to that element or as name/value collections for a bulk update. The
' constructor reads and caches every attribute once. The single-value setters write to the element
' only when the new value differs from the cache, and then update the cache. The two bulk-update
' builders never touch the element: they compare against the cache, update it, and return the
' changed attributes plus identifying entries, or Nothing. A shared flag, fixed by the first
' instance constructed, decides whether UserChanged is ever written.
Imports Galtarix.Capture.Backend
Imports Galtarix.Capture.SDK
Imports Galtarix.Capture.SDK.Data
Imports Galtarix.Capture.DBLiteOpt
Imports Galtarix.Mailroom.Logger

''' <summary>
''' Wraps a index field and provides durable storage.
''' </summary>
Public Class ACIndexField
#Region "Private Members"
    ''' <summary>
    ''' Holds the value of the name.
    ''' </summary>
    Private m_Name As String

    ''' <summary>
    ''' Holds the value of the string representation.
    ''' </summary>
    Private m_Value As String
    ' Enhanced Regionbased Indexing - New Members
    Private m_PageNumber As Integer
    Private m_Confidence As Integer
    ''' <summary>
    ''' Zone members hold the values after Imaging.Pix2Bmu conversion, so callers always pass pixels
    ''' plus a resolution, and comparisons against these members happen only after the same
    ''' conversion.
    ''' </summary>
    Private m_ZoneTop As Integer
    Private m_ZoneWidth As Integer
    Private m_ZoneHeight As Integer
    Private m_ZoneLeft As Integer
    Private m_AutoIndexed As Boolean
    ' Enhanced Regionbased Indexing - New Members
    Private m_Valid As Boolean?
#End Region

    ''' <summary>
    ''' Shared by all instances and set only while it is still Nothing, so the first constructor to
    ''' run decides it for every later field. Once set, it is never rechecked, even when a later
    ''' element differs.
    ''' </summary>
    Private Shared sm_UserChangedSupported As Boolean?
    Public Const XML_Collection As String = "IndexFields"
    Public Const XML_Name As String = "IndexField"

    ''' <summary>
    ''' Attribute keys shared by the constructor, the setters and the bulk-update builders, so
    ''' renaming one changes both what is read and what is written.
    ''' </summary>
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
    Public Const ATTRIBVAL_UserChanged As String = "UserChanged"

    ''' <summary>
    ''' The element the constructor reads from and the setters write through. The bulk-update
    ''' builders only read the cache and never use it.
    ''' </summary>
    Private ReadOnly m_DataElement As IACDataElement

#Region " Constructors "
    ''' <summary>
    ''' Creates a new instance 
    ''' </summary>
    ''' <param name="oIndexFieldElement">An element in the acSDK Model.</param>
    Public Sub New(ByVal oIndexFieldElement As IACDataElement)
        BatchLogger.LogDebug(NameOf(ACIndexField), "CTOR", "Initialize KC Index Field", MethodStartEnd.Start)
        m_DataElement = oIndexFieldElement
        m_Name = oIndexFieldElement.AttributeValue(ATTRIBVAL_Name)
        ' Name and Value stay raw strings. The integer attributes that follow go through CInt, so
        ' non-numeric text throws InvalidCastException and construction fails after m_DataElement
        ' is already assigned.
        m_Value = oIndexFieldElement.AttributeValue(ATTRIBVAL_Value)
        ' Enhanced Regionbased Indexing - Read new attributes
        m_PageNumber = CInt(oIndexFieldElement.AttributeValue(ATTRIBVAL_PageNumber))
        m_Confidence = CInt(oIndexFieldElement.AttributeValue(ATTRIBVAL_Confidence))
        ' Read new zone attributes as KC native integers in BMUs
        m_ZoneTop = CInt(oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneTop))
        m_ZoneWidth = CInt(oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneWidth))
        m_ZoneHeight = CInt(oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneHeight))
        m_ZoneLeft = CInt(oIndexFieldElement.AttributeValue(ATTRIBVAL_ZoneLeft))
        ' Read through BoolConverter, the same converter whose ConvertBack writes booleans back,
        ' so reads and writes use one text format.
        m_AutoIndexed = BoolConverter.Convert(oIndexFieldElement.AttributeValue(ATTRIBVAL_AutoIndexed))
        ' Enhanced Regionbased Indexing - End read new attributes

        If sm_UserChangedSupported Is Nothing Then
            ' AndAlso keeps AttributeValue from being read when the attribute is absent. An
            ' attribute that exists but holds Nothing still counts as unsupported.
            sm_UserChangedSupported = oIndexFieldElement.AttributeExists(ATTRIBVAL_UserChanged) AndAlso oIndexFieldElement.AttributeValue(ATTRIBVAL_UserChanged) IsNot Nothing
        End If

        BatchLogger.LogDebug(NameOf(ACIndexField), "CTOR", $"Initialize KC Index Field; Name: {m_Name};Value: {m_Value};PageNumber: {m_PageNumber};Confidence: {m_Confidence}",
              MethodStartEnd.End)
    End Sub
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Gets or sets whether the field was auto-indexed.
    ''' </summary>
    Public Property AutoIndexed() As Boolean
        Get
            Return m_AutoIndexed
        End Get

        Set
            ' The element is written before the cache, so if the write throws, the cache still
            ' matches the element. An equal value skips the write, but the log line runs either
            ' way.
            If Not m_AutoIndexed = Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_AutoIndexed) = BoolConverter.ConvertBack(Value)
                m_AutoIndexed = Value
            End If
            BatchLogger.LogDebug(NameOf(ACIndexField), ATTRIBVAL_AutoIndexed, $"Setting AutoIndexing to: {Value}", MethodStartEnd.None)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the confidence value.
    ''' </summary>
    Public Property Confidence() As Integer
        Get
            Return m_Confidence
        End Get

        Set
            ' Stored as CStr text, so a confidence of 85 is written as "85", the same form the
            ' constructor reads back with CInt.
            If Not m_Confidence = Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_Confidence) = CStr(Value)
                m_Confidence = Value
            End If
            BatchLogger.LogDebug(NameOf(ACIndexField), ATTRIBVAL_Confidence, $"Setting Confidence to: {Value}", MethodStartEnd.None)
        End Set
    End Property

    ''' <summary>
    ''' Gets the top zone value.
    ''' </summary>
    Public ReadOnly Property ZoneTop As Integer
        Get
            Return m_ZoneTop
        End Get
    End Property

    ''' <summary>
    ''' Sets the top zone value.
    ''' </summary>
    ''' <param name="Value">The top zone value.</param>
    ''' <param name="YRes">The vertical resolution.</param>
    Public Sub SetZoneTop(Value As Integer, YRes As Integer)
        ' The range check applies to the converted number. A result of 1, 2 or 3, or any negative,
        ' leaves ZoneTop unchanged without an error, while 0 and anything from 4 up are stored.
        ' The log still reports the converted value even when it was rejected.
        Value = Imaging.Pix2Bmu(Value, YRes)
        If Value >= 4 Or Value = 0 Then
            If m_ZoneTop <> Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_ZoneTop) = CStr(Value)
                m_ZoneTop = Value
            End If
        End If
        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(SetZoneTop), $"Setting ZoneTop to: {Value}", MethodStartEnd.None)
    End Sub

    ''' <summary>
    ''' Gets the left zone value.
    ''' </summary>
    Public ReadOnly Property ZoneLeft As Integer
        Get
            Return m_ZoneLeft
        End Get
    End Property

    ''' <summary>
    ''' Sets the left zone value.
    ''' </summary>
    ''' <param name="Value">The left zone value.</param>
    ''' <param name="XRes">The horizontal resolution.</param>
    Public Sub SetZoneLeft(Value As Integer, XRes As Integer)
        ' Same pattern as SetZoneTop. Left and width convert with the horizontal resolution, and
        ' top and height with the vertical one.
        Value = Imaging.Pix2Bmu(Value, XRes)
        If Value >= 4 Or Value = 0 Then
            If m_ZoneLeft <> Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_ZoneLeft) = CStr(Value)
                m_ZoneLeft = Value
            End If
        End If
        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(SetZoneLeft), $"Setting ZoneLeft to: {Value}", MethodStartEnd.None)
    End Sub

    ''' <summary>
    ''' Gets the width zone value.
    ''' </summary>
    Public ReadOnly Property ZoneWidth As Integer
        Get
            Return m_ZoneWidth
        End Get
    End Property

    ''' <summary>
    ''' Sets the width zone value.
    ''' </summary>
    ''' <param name="Value">The width zone value.</param>
    ''' <param name="XRes">The horizontal resolution.</param>
    Public Sub SetZoneWidth(Value As Integer, XRes As Integer)
        Value = Imaging.Pix2Bmu(Value, XRes)
        If Value >= 4 Or Value = 0 Then
            If m_ZoneWidth <> Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_ZoneWidth) = CStr(Value)
                m_ZoneWidth = Value
            End If
        End If
        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(SetZoneWidth), $"Setting ZoneWidth to: {Value}", MethodStartEnd.None)
    End Sub

    ''' <summary>
    ''' Gets the height zone value.
    ''' </summary>
    Public ReadOnly Property ZoneHeight As Integer
        Get
            Return m_ZoneHeight
        End Get
    End Property

    ''' <summary>
    ''' Sets the height zone value.
    ''' </summary>
    ''' <param name="Value">The height zone value.</param>
    ''' <param name="YRes">The vertical resolution.</param>
    Public Sub SetZoneHeight(Value As Integer, YRes As Integer)
        Value = Imaging.Pix2Bmu(Value, YRes)
        If Value >= 4 Or Value = 0 Then
            If m_ZoneHeight <> Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_ZoneHeight) = CStr(Value)
                m_ZoneHeight = Value
            End If
        End If
        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(SetZoneHeight), $"Setting ZoneHeight to: {Value}", MethodStartEnd.None)
    End Sub

    ''' <summary>
    ''' Gets or sets the page number.
    ''' </summary>
    Public Property PageNumber() As Integer
        Get
            Return m_PageNumber
        End Get

        Set
            ' Compared before writing, so setting the page number it already has costs no element
            ' write.
            If Not m_PageNumber = Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_PageNumber) = CStr(Value)
                m_PageNumber = Value
            End If
            BatchLogger.LogDebug(NameOf(ACIndexField), ATTRIBVAL_PageNumber, $"Setting PageNumber to: {Value}", MethodStartEnd.None)
        End Set
    End Property


    Public ReadOnly Property Name() As String
        Get
            Return m_Name
        End Get

    End Property

    Public Property Value() As String
        Get
            Return m_Value
        End Get

        Set
            ' VB string equality treats Nothing and "" as equal. Setting "" on a field whose
            ' cached value is Nothing therefore writes nothing to the element.
            If Not m_Value = Value Then
                m_DataElement.AttributeValue(ATTRIBVAL_Value) = Value
                m_Value = Value
            End If
            BatchLogger.LogDebug(NameOf(ACIndexField), "DataElementName", $"Setting DataElementName to: {Value}", MethodStartEnd.None)
        End Set
    End Property

    Public WriteOnly Property Valid As Boolean?
        Set
            ' Equals treats two Nothing values as equal, so only a real change reaches the
            ' element. Passing Nothing writes Nothing to the Valid attribute instead of a
            ' converted False.
            If Not Equals(m_Valid, Value) Then
                If Value IsNot Nothing Then
                    m_DataElement.AttributeValue(ATTRIBVAL_Valid) = BoolConverter.ConvertBack(Value.Value)
                Else
                    m_DataElement.AttributeValue(ATTRIBVAL_Valid) = Nothing
                End If
                m_Valid = Value
            End If
        End Set
    End Property

    Public Sub SetUserChanged(newValue As Boolean)
        Dim userChangedSupportedExists As Boolean? = sm_UserChangedSupported
        ' GetValueOrDefault(True) lets the block run while the flag is still Nothing, but the
        ' inner If treats Nothing as False, so only the log runs then. When the flag is False,
        ' neither the write nor the log happens. No UserChanged value is cached.
        If userChangedSupportedExists.GetValueOrDefault(True) Then
            If sm_UserChangedSupported Then
                m_DataElement.AttributeValue(ATTRIBVAL_UserChanged) = BoolConverter.ConvertBack(newValue)
            End If
            BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(SetUserChanged), $"Setting {NameOf(SetUserChanged)} to: {Value}", MethodStartEnd.None)
        End If
    End Sub


    Public ReadOnly Property ACDataElement As IACDataElement
        Get
            Return m_DataElement
        End Get
    End Property

    ''' <summary>
    ''' Value-only variant: returns Nothing unless the value itself changed, so a change to Valid or
    ''' UserChanged alone produces no collection. Example: cached "A", newValue "B", newValid True,
    ''' m_Valid Nothing, empty tableName and UserChanged unsupported yields Value=B, Valid and Name.
    ''' </summary>
    Public Function CreateFieldValueOnlyForBulkUpdate(
                    tableName As String,
                    tableRow As Integer,
                    fieldName As String,
                    newValue As String,
                    newValid As Boolean,
                    newUserChanged As Boolean) As IAttributeValueColl
        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(CreateFieldValueOnlyForBulkUpdate), $"Tablename: {tableName}", MethodStartEnd.None)
        Dim attributes As AttributeValueColl = New AttributeValueColl()
        Dim newAttributes As IAttributeValueColl
        ' The cache is updated but m_DataElement is not. The cache then reflects the returned
        ' collection, and repeating the call with the same value returns Nothing whether or not
        ' the collection was applied.
        If Not m_Value = newValue Then
            attributes.Add(CreateAttribute(ATTRIBVAL_Value, newValue))
            m_Value = newValue

            ' m_Valid starts as Nothing because the constructor never reads Valid, so the first
            ' change on an instance always includes Valid. OrElse keeps CBool from being applied
            ' to Nothing.
            If m_Valid Is Nothing OrElse CBool(m_Valid) <> newValid Then
                attributes.Add(CreateBoolAttribute(ATTRIBVAL_Valid, newValid))
                m_Valid = newValid
            End If

            ' Added on every call when supported, changed or not, since there is no cached copy to
            ' compare against.
            If sm_UserChangedSupported Then
                BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(CreateFieldValueOnlyForBulkUpdate), "User changed supported", MethodStartEnd.None)
                attributes.Add(CreateBoolAttribute(ATTRIBVAL_UserChanged, newUserChanged))
            End If

            ' Name, and TableName with RowNumber for a non-empty tableName, identify the target
            ' field within the collection.
            attributes.Add(CreateAttribute(ATTRIBVAL_Name, fieldName))
            If Not String.IsNullOrEmpty(tableName) Then
                attributes.Add(CreateAttribute("TableName", tableName))
                attributes.Add(CreateIntegerAttribute("RowNumber", tableRow))
            End If
            newAttributes = attributes
        Else
            newAttributes = Nothing
        End If

        Return newAttributes
    End Function

    ''' <summary>
    ''' Full variant: value, page, confidence, AutoIndexed, the four zones and Valid are each
    ''' compared with the cache and added only when different, and the cache is updated as it goes.
    ''' The element itself is never written.
    ''' </summary>
    Public Function CreateFieldForBulkUpdate(
                tableName As String,
                tableRow As Integer,
                fieldName As String,
                newValue As String,
                newPageNumber As Integer,
                newConfidence As Integer,
                newAutoIndexed As Boolean,
                newZoneLeft As Integer,
                newZoneTop As Integer,
                newZoneWidth As Integer,
                newZoneHeight As Integer,
                xRes As Integer,
                yRes As Integer,
                newValid As Boolean,
                newUserChanged As Boolean) As IAttributeValueColl
        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(CreateFieldForBulkUpdate), $"Table name: {tableName}", MethodStartEnd.None)
        Dim attributes As AttributeValueColl = New AttributeValueColl()
        Dim newAttributes As IAttributeValueColl
        If Not m_Value = newValue Then
            attributes.Add(CreateAttribute(ATTRIBVAL_Value, newValue))
            m_Value = newValue
        End If

        If Not m_PageNumber = newPageNumber Then
            attributes.Add(CreateIntegerAttribute(ATTRIBVAL_PageNumber, newPageNumber))
            m_PageNumber = newPageNumber
        End If

        If Not m_Confidence = newConfidence Then
            attributes.Add(CreateIntegerAttribute(ATTRIBVAL_Confidence, newConfidence))
            m_Confidence = newConfidence
        End If

        If Not m_AutoIndexed = newAutoIndexed Then
            attributes.Add(CreateBoolAttribute(ATTRIBVAL_AutoIndexed, newAutoIndexed))
            m_AutoIndexed = newAutoIndexed
        End If

        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(CreateFieldForBulkUpdate), $"Create zone attributes", MethodStartEnd.None)
        ' Zones are passed in pixels. Each call converts the value, compares it with the cached
        ' member passed ByRef, and updates that member in place when it adds an attribute.
        CreateZoneAttribute(attributes, newZoneLeft, xRes, ATTRIBVAL_ZoneLeft, m_ZoneLeft)
        CreateZoneAttribute(attributes, newZoneWidth, xRes, ATTRIBVAL_ZoneWidth, m_ZoneWidth)
        CreateZoneAttribute(attributes, newZoneTop, yRes, ATTRIBVAL_ZoneTop, m_ZoneTop)
        CreateZoneAttribute(attributes, newZoneHeight, yRes, ATTRIBVAL_ZoneHeight, m_ZoneHeight)


        ' Because m_Valid starts as Nothing, the first call on an instance always adds Valid, even
        ' when nothing else changed.
        If m_Valid Is Nothing OrElse CBool(m_Valid) <> newValid Then
            attributes.Add(CreateBoolAttribute(ATTRIBVAL_Valid, newValid))
            m_Valid = newValid
        End If

        ' When supported, UserChanged is added unconditionally. That makes the count checked below
        ' non-zero, so in that case the method never returns Nothing.
        If sm_UserChangedSupported Then
            BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(CreateFieldForBulkUpdate), "User changes supported", MethodStartEnd.None)
            attributes.Add(CreateBoolAttribute(ATTRIBVAL_UserChanged, newUserChanged))
        End If

        ' The count is checked before Name, TableName and RowNumber are added, so the identifying
        ' entries alone never make the result non-empty.
        If attributes.Count > 0 Then
            attributes.Add(CreateAttribute(ATTRIBVAL_Name, fieldName))
            If Not String.IsNullOrEmpty(tableName) Then
                attributes.Add(CreateAttribute("TableName", tableName))
                attributes.Add(CreateIntegerAttribute("RowNumber", tableRow))
            End If
            newAttributes = attributes
        Else
            newAttributes = Nothing
        End If

        Return newAttributes
    End Function

    ' Function that changes attribute values greater than 3 into BMU first before saving to disk
    ' zoneValue - [in] zone value as an integer
    ' Xres or Yres - [in] dpi
    ' attributeName - [in] attribute name as a string
    ' member - [in/out] member variable for attribute
    Private Shared Sub CreateZoneAttribute(oField As IAttributeValueColl, value As Integer, dpi As Integer, attributeName As String, ByRef member As Integer)
        ' The range check here applies to the raw pixel value before conversion, unlike the
        ' SetZone methods, which check the converted value. A pixel value of 1 to 3 or below zero
        ' is ignored, and 0 is converted and stored when the cached member differs.
        If value >= 4 Or value = 0 Then
            Dim value_bmu As Integer = Imaging.Pix2Bmu(value, dpi)
            If member <> value_bmu Then
                If value >= 4 Or value = 0 Then
                    oField.Add(CreateIntegerAttribute(attributeName, value_bmu))
                    member = value_bmu
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Integers go out as CStr text, the same form the setters write, so both paths store 300 as
    ''' "300".
    ''' </summary>
    Private Shared Function CreateIntegerAttribute(name As String, value As Integer) As INameValuePair
        Return CreateAttribute(name, CStr(value))
    End Function

    ''' <summary>
    ''' Booleans go through BoolConverter.ConvertBack, matching the AutoIndexed, Valid and
    ''' UserChanged setters.
    ''' </summary>
    Private Shared Function CreateBoolAttribute(name As String, value As Boolean) As INameValuePair
        Return CreateAttribute(name, BoolConverter.ConvertBack(value))
    End Function

    ''' <summary>
    ''' Each call builds a new NameValuePair, so collections returned by separate calls share no
    ''' pair objects.
    ''' </summary>
    Private Shared Function CreateAttribute(name As String, value As String) As INameValuePair
        BatchLogger.LogDebug(NameOf(ACIndexField), NameOf(CreateAttribute), $"Attribute name: {name}", MethodStartEnd.None)
        Dim oAttr As INameValuePair
        oAttr = New NameValuePair
        oAttr.Name = name
        oAttr.Value = value
        Return oAttr
    End Function
#End Region

End Class
