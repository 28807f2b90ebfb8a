Imports System.IO
Imports Galtarix.Mailroom.NewSamples
Imports Galtarix.Mailroom.NewSamples.clsTrainDocFilterOptions_ds

Namespace Galtarix.Mailroom.NewSamples


    Public Class TrainDocFilterOptions

        ''' <summary>
        ''' Filled only by InitFromDataSet; a loaded file with no rows leaves it Nothing.
        ''' </summary>
        Private m_oFilterOptions As List(Of FilterOption)
        Private m_ConfigPathname As String

        Private Const DATASET_FILE As String = "FilterOptions2.xml"

        ''' <summary>
        ''' Returns the first option of the given type, or Nothing when none matches; the defaults
        ''' hold one option per type.
        ''' </summary>
        Public Function GetByType(ByVal eFilterOptionType As FilterOption.FilterOptionType) As FilterOption

            For Each fltop As FilterOption In m_oFilterOptions
                If fltop.Type = eFilterOptionType Then
                    Return fltop
                End If
            Next

            Return Nothing

        End Function

        ''' <summary>
        ''' Each active option adds a line "Name = ValueText" preceded by a line break, so a
        ''' non-empty result starts with CRLF; with no active option the result is an empty string.
        ''' </summary>
        Public Function GetFilterString() As String
            Dim sRes As String = ""
            For Each fltop As FilterOption In m_oFilterOptions
                If fltop.Active = True Then
                    sRes &= vbCrLf & fltop.Name & " = " & fltop.ValueText
                End If
            Next

            Return sRes
        End Function

        ''' <summary>
        ''' Returns Nothing rather than an empty list when no option is active, so callers must test
        ''' for Nothing.
        ''' </summary>
        Public Function GetAllActive() As List(Of FilterOption)

            Dim Result As New List(Of FilterOption)
            For Each fltop As FilterOption In m_oFilterOptions
                If fltop.Active Then
                    Result.Add(fltop)
                End If
            Next

            If Result.Count = 0 Then
                Return Nothing
            Else
                Return Result
            End If
        End Function

        ''' <summary>
        ''' Rebuilds a fresh dataset from the list and overwrites the file without schema. Only the
        ''' value column that matches the field type is filled. Dates write From and To only when
        ''' set; integer, logical and string types write Value1. Other types, such as the DBText
        ''' used by the comment option, write no value.
        ''' </summary>
        Public Sub SaveToDataSet()

            Dim ds As New clsTrainDocFilterOptions_ds
            Dim row As clsTrainDocFilterOptions_ds.FilterOptionRow

            For Each FOption As FilterOption In m_oFilterOptions
                row = ds.FilterOption.NewFilterOptionRow()

                row.FieldType = FOption.DBFieldType
                row.FilterType = FOption.Type
                row.ColName = FOption.ColName
                row.Active = FOption.Active

                Select Case FOption.DBFieldType
                    Case FilterOption.FieldType.DBDateTime
                        If FOption.Value1 IsNot Nothing Then row.DateValueFrom = FOption.Value1
                        If FOption.Value2 IsNot Nothing Then row.DateValueTo = FOption.Value2
                    Case FilterOption.FieldType.DBInteger
                        row.IntValue = FOption.Value1
                    Case FilterOption.FieldType.DBLogical
                        row.BoolValue = FOption.Value1
                    Case FilterOption.FieldType.DBString
                        row.StringValue = FOption.Value1
                End Select


                ds.FilterOption.AddFilterOptionRow(row)
            Next
            ds.WriteXml(m_ConfigPathname, Data.XmlWriteMode.IgnoreSchema)
        End Sub

        ''' <summary>
        ''' The config path is the base path, a backslash and the file name, so C:\cfg gives
        ''' C:\cfg\FilterOptions2.xml.
        ''' </summary>
        Public Sub New(ByVal sBasePath As String)
            m_ConfigPathname = sBasePath & "\" & DATASET_FILE
            InitFromDataSet()
        End Sub

        ''' <summary>
        ''' With an empty path File.Exists returns False, so this constructor always starts from the
        ''' defaults.
        ''' </summary>
        Public Sub New()
            m_ConfigPathname = ""
            InitFromDataSet()
        End Sub

        ''' <summary>
        ''' Reads the file when present and the defaults otherwise, then turns each row into a
        ''' FilterOption; a null Active column reads as False.
        ''' </summary>
        Private Sub InitFromDataSet()

            Dim ds As clsTrainDocFilterOptions_ds

            If File.Exists(m_ConfigPathname) = False Then

                ds = CreateDataSet()
            Else
                ds = New clsTrainDocFilterOptions_ds
                ds.ReadXml(m_ConfigPathname, XmlReadMode.IgnoreSchema)
            End If

            If ds.FilterOption.Rows.Count > 0 Then
                Dim bFirstFilter As Boolean = False

                m_oFilterOptions = New List(Of FilterOption)
                For i As Integer = 0 To ds.FilterOption.Rows.Count - 1
                    Dim row As clsTrainDocFilterOptions_ds.FilterOptionRow
                    row = ds.FilterOption.Item(i)

                    Dim FOption = New FilterOption(row.ColName, row.FieldType, row.FilterType)

                    If row.IsActiveNull = False Then
                        FOption.Active = row.Active
                    Else
                        FOption.Active = False
                    End If

                    ' Value columns are applied in the order bool, string, int, so when several
                    ' are set the last one wins in Value1. DateValueFrom also lands in Value1 and
                    ' DateValueTo in Value2, matching how SaveToDataSet splits them.
                    If row.IsBoolValueNull = False Then FOption.Value1 = row.BoolValue
                    If row.IsStringValueNull = False Then FOption.Value1 = row.StringValue
                    If row.IsIntValueNull = False Then FOption.Value1 = row.IntValue

                    If row.IsDateValueFromNull = False Then FOption.Value1 = row.DateValueFrom
                    If row.IsDateValueToNull = False Then FOption.Value2 = row.DateValueTo

                    m_oFilterOptions.Add(FOption)

                Next
            End If

        End Sub

        ''' <summary>
        ''' Builds the default rows in memory only. The Completed filter is the only active one,
        ''' with value False, and PageCount holds 1 but is inactive; the other rows have no value.
        ''' Column names are the bracketed metadata keys of NewSamplesDocSet, plus Completed.
        ''' </summary>
        Private Function CreateDataSet() As clsTrainDocFilterOptions_ds
            Dim ds As New clsTrainDocFilterOptions_ds
            Dim row As clsTrainDocFilterOptions_ds.FilterOptionRow

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_COMPLETEDBOOLEAN
            row.Active = True
            row.BoolValue = False
            row.ColName = "[Completed]"
            row.FieldType = FilterOption.FieldType.DBLogical
            row.FilterType = FilterOption.FilterOptionType.CompletedBoolean
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_BATCHCLASSNAME
            row.Active = False
            row.ColName = "[BatchClassName]"
            row.FieldType = FilterOption.FieldType.DBString
            row.FilterType = FilterOption.FilterOptionType.BatchClassName
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_BATCHNAME
            row.Active = False
            row.ColName = "[BatchName]"
            row.FieldType = FilterOption.FieldType.DBString
            row.FilterType = FilterOption.FilterOptionType.BatchName
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_NTUSER
            row.Active = False
            row.ColName = "[NTUsername]"
            row.FieldType = FilterOption.FieldType.DBString
            row.FilterType = FilterOption.FilterOptionType.NTUser
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_NTSTATION
            row.Active = False
            row.ColName = "[NTStation]"
            row.FieldType = FilterOption.FieldType.DBString
            row.FilterType = FilterOption.FilterOptionType.NTStation
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_TRAINCLASSIFICATION
            row.Active = False
            row.ColName = "[TrainClassification]"
            row.FieldType = FilterOption.FieldType.DBLogical
            row.FilterType = FilterOption.FilterOptionType.TrainClassification
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_TRAINEXTRACTION
            row.Active = False
            row.ColName = "[TrainExtraction]"
            row.FieldType = FilterOption.FieldType.DBLogical
            row.FilterType = FilterOption.FilterOptionType.TrainExtraction
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_TRAINSPECIFIC
            row.Active = False
            row.ColName = "[TrainSpecific]"
            row.FieldType = FilterOption.FieldType.DBLogical
            row.FilterType = FilterOption.FilterOptionType.TrainSpecific
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_COMMENT
            row.Active = False
            row.ColName = "[Comment]"
            row.FieldType = FilterOption.FieldType.DBText
            row.FilterType = FilterOption.FilterOptionType.Comment
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_GROUPVALUE
            row.Active = False
            row.ColName = "[GroupValue]"
            row.FieldType = FilterOption.FieldType.DBString
            row.FilterType = FilterOption.FilterOptionType.GroupValue
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_BETWEENVALUE_DATEVALUE
            row.Active = False
            row.ColName = "[InsertDate]"
            row.FieldType = FilterOption.FieldType.DBDateTime
            row.FilterType = FilterOption.FilterOptionType.BetweenValue_DateValue
            ds.FilterOption.AddFilterOptionRow(row)

            row = ds.FilterOption.NewFilterOptionRow
            ' FLTOP_EQUAL_INTVALUE
            row.Active = False
            row.IntValue = 1
            row.ColName = "[PageCount]"
            row.FieldType = FilterOption.FieldType.DBInteger
            row.FilterType = FilterOption.FilterOptionType.EQUAL_IntValue
            ds.FilterOption.AddFilterOptionRow(row)

            Return ds

        End Function
    End Class

End Namespace
