' Wraps one batch field data element. It reads the field's name, value and validity once when
' constructed, and writes value, validity and the user-changed flag back to the element. Value and
' validity are cached, so their setters touch the element only when the new value differs from the
' cached one. The first field constructed checks once whether the element supports the
' user-changed attribute, and every later instance shares that answer.
Imports Galtarix.Mailroom.Logger
Imports Galtarix.Capture.Backend

Imports Galtarix.Capture.SDK.Data

Public Class ACBatchField

#Region " Constants "

    Public Const ATTRIBVAL_Name As String = "Name"
    Public Const ATTRIBVAL_Value As String = "Value"
    Public Const ATTRIBVAL_Valid As String = "Valid"
    Public Const ATTRIBVAL_UserChanged As String = "UserChanged"

    Public Const XML_Name As String = "BatchField"
    Public Const XML_Collection As String = "BatchFields"

#End Region

#Region " Member attributes"

    Private ReadOnly m_oBatchFieldElement As IACDataElement
    Private ReadOnly m_sName As String
    Private m_sValue As String
    Private m_Valid As Boolean

    ''' <summary>
    ''' Stays Nothing until the first constructor runs. After that it is fixed for the life of the
    ''' process, even if later elements differ.
    ''' </summary>
    Private Shared sm_UserChangedSupported As Boolean? = Nothing

#End Region


#Region " Construtors"

    Public Sub New(ByVal oBatchFieldElement As IACDataElement)
        BatchLogger.LogDebug("ACBatchField", "CTOR", "Initialize KC batch field", MethodStartEnd.Start)
        m_oBatchFieldElement = oBatchFieldElement

        m_sName = oBatchFieldElement.AttributeValue(ATTRIBVAL_Name)

        m_sValue = oBatchFieldElement.AttributeValue(ATTRIBVAL_Value)

        ' True only when the stored text equals the converter's form of True. A missing value or
        ' any other value reads as False.
        m_Valid = (oBatchFieldElement.AttributeValue(ATTRIBVAL_Valid) = BoolConverter.ConvertBack(True))

        If Not sm_UserChangedSupported.HasValue Then
            ' Requires both that the attribute exists and that its value is not Nothing. Once the
            ' flag is set, the HasValue check skips this probe for every later field.
            sm_UserChangedSupported = oBatchFieldElement.AttributeExists(ATTRIBVAL_UserChanged) _
                                 AndAlso (oBatchFieldElement.AttributeValue(ATTRIBVAL_UserChanged) IsNot Nothing)
        End If

        BatchLogger.LogDebug("ACBatchField", "CTOR", "Initialize KC batch field", MethodStartEnd.End)

    End Sub

#End Region


#Region " Properties "

    ''' <summary>
    ''' Batch field name
    ''' </summary>    
    Public ReadOnly Property Name() As String
        Get
            Return m_sName
        End Get

    End Property


    ''' <summary>
    ''' Batch field value
    ''' </summary>    
    Public Property Value() As String
        Get
            Return m_sValue
        End Get

        Set(value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so setting "" on a
            ' field whose cached value is Nothing writes nothing to the element.
            If m_sValue <> value Then
                m_oBatchFieldElement.AttributeValue(ATTRIBVAL_Value) = value
                m_sValue = value
            End If
        End Set
    End Property


    ''' <summary>
    ''' Sets validation state to batch field
    ''' </summary>
    Public WriteOnly Property Valid() As Boolean
        Set(value As Boolean)
            ' The cached state is read from the element and compared before writing, so only a
            ' change from the last value set through this instance reaches the element.
            If m_Valid <> value Then
                m_oBatchFieldElement.AttributeValue(ATTRIBVAL_Valid) = BoolConverter.ConvertBack(value)
                m_Valid = value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Marks the batch field value as modified by the user
    ''' </summary>
    Public Sub SetUserChanged(newValue As Boolean)
        BatchLogger.LogDebug("ACBatchField", "SetUserChanged", "Set user changed", MethodStartEnd.Start)

        ' Relies on a constructor having set the shared flag. When the attribute is unsupported,
        ' the element is left untouched and only a debug line is logged.
        If Not sm_UserChangedSupported Then
            BatchLogger.LogDebug("ACBatchField", "SetUserChanged", "User changed is not supported")
            Return
        End If

        If sm_UserChangedSupported Then
            m_oBatchFieldElement.AttributeValue(ATTRIBVAL_UserChanged) = BoolConverter.ConvertBack(newValue)
        End If

        BatchLogger.LogDebug("ACBatchField", "SetUserChanged", "Set user changed", MethodStartEnd.Start)
    End Sub

End Class
