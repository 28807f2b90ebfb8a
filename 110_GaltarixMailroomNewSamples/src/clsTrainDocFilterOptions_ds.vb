' A typed DataSet with one table, FilterOption, whose rows expose each column through typed
' properties. The dataset's constructor creates the table and adds it to Tables. The table's
' constructor fixes the nine columns, and its NewRowFromBuilder override makes each row it creates
' a FilterOptionRow, which the typed indexer and NewFilterOptionRow cast to. A row is made with
' NewFilterOptionRow, filled, then added with AddFilterOptionRow. The two enum columns hold
' Integers that the row casts back to the FilterOption enums when read.
Imports System.Data

Namespace Galtarix.Mailroom.NewSamples

    ''' <summary>
    ''' The filter options of the new-samples list as stored (FilterOptions2.xml): one row an option, with its
    ''' column, kinds, whether it is active and its value (a flag, a text, a number or a date range).
    ''' </summary>
    Public Class clsTrainDocFilterOptions_ds
        Inherits DataSet

        Public Sub New()
            ' DataSetName names the root element when the set is written to or read from XML.
            DataSetName = "clsTrainDocFilterOptions_ds"
            ' The read-only property can only be assigned in the constructor, so it and Tables
            ' refer to the same table object.
            FilterOption = New FilterOptionDataTable()
            Tables.Add(FilterOption)
        End Sub

        Public ReadOnly Property FilterOption() As FilterOptionDataTable

        Public Class FilterOptionDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("FilterOption")
                ' The typed row properties index these columns by name, so renaming one here
                ' breaks its property at run time, not at compile time.
                Columns.Add("Active", GetType(Boolean))
                Columns.Add("ColName", GetType(String))
                ' The enums are stored as their numbers, so a stored value follows the member
                ' order: DBDateTime is 4 and BetweenValue_DateValue is 10, and foClass shares 7
                ' with TrainSpecific. Inserting an enum member shifts the meaning of every later
                ' stored number.
                Columns.Add("FieldType", GetType(Integer))
                Columns.Add("FilterType", GetType(Integer))
                Columns.Add("BoolValue", GetType(Boolean))
                Columns.Add("StringValue", GetType(String))
                Columns.Add("IntValue", GetType(Integer))
                Columns.Add("DateValueFrom", GetType(Date))
                Columns.Add("DateValueTo", GetType(Date))
            End Sub

            Default Public ReadOnly Property Item(ByVal index As Integer) As FilterOptionRow
                Get
                    ' The cast holds because NewRowFromBuilder makes every row of this table a
                    ' FilterOptionRow. An index outside 0 to Count - 1 throws from Rows.
                    Return CType(Rows(index), FilterOptionRow)
                End Get
            End Property

            Public Function NewFilterOptionRow() As FilterOptionRow
                ' The new row is detached, and its columns are DBNull until set; it joins the
                ' table only through AddFilterOptionRow.
                Return CType(NewRow(), FilterOptionRow)
            End Function

            Public Sub AddFilterOptionRow(ByVal row As FilterOptionRow)
                Rows.Add(row)
            End Sub

            ''' <summary>
            ''' Together with GetRowType, this override is what makes the base DataTable create
            ''' FilterOptionRow instances rather than plain DataRows.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return New FilterOptionRow(builder)
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(FilterOptionRow)
            End Function
        End Class

        Public Class FilterOptionRow
            Inherits DataRow

            ''' <summary>
            ''' Friend, so rows come from the table's builder and not from other assemblies.
            ''' </summary>
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub

            Public Property Active() As Boolean
                Get
                    ' CBool throws on DBNull, so for a row whose Active was never set, test
                    ' IsActiveNull first.
                    Return CBool(Me("Active"))
                End Get
                Set(ByVal value As Boolean)
                    Me("Active") = value
                End Set
            End Property

            Public Property ColName() As String
                Get
                    Return CStr(Me("ColName"))
                End Get
                Set(ByVal value As String)
                    Me("ColName") = value
                End Set
            End Property

            Public Property FieldType() As Global.Galtarix.Mailroom.NewSamples.FilterOption.FieldType
                Get
                    ' CType gives back the stored Integer as the enum without a range check, so a
                    ' number that no member has comes back unchanged.
                    Return CType(Me("FieldType"), Global.Galtarix.Mailroom.NewSamples.FilterOption.FieldType)
                End Get
                Set(ByVal value As Global.Galtarix.Mailroom.NewSamples.FilterOption.FieldType)
                    ' Stored as its number, matching the column's Integer type.
                    Me("FieldType") = CInt(value)
                End Set
            End Property

            Public Property FilterType() As Global.Galtarix.Mailroom.NewSamples.FilterOption.FilterOptionType
                Get
                    Return CType(Me("FilterType"), Global.Galtarix.Mailroom.NewSamples.FilterOption.FilterOptionType)
                End Get
                Set(ByVal value As Global.Galtarix.Mailroom.NewSamples.FilterOption.FilterOptionType)
                    Me("FilterType") = CInt(value)
                End Set
            End Property

            Public Property BoolValue() As Boolean
                Get
                    Return CBool(Me("BoolValue"))
                End Get
                Set(ByVal value As Boolean)
                    Me("BoolValue") = value
                End Set
            End Property

            Public Property StringValue() As String
                Get
                    Return CStr(Me("StringValue"))
                End Get
                Set(ByVal value As String)
                    Me("StringValue") = value
                End Set
            End Property

            Public Property IntValue() As Integer
                Get
                    ' Like CBool and CDate in the other getters, CInt throws on DBNull, so a value
                    ' that is not set must be tested with its Is...Null method before it is read.
                    Return CInt(Me("IntValue"))
                End Get
                Set(ByVal value As Integer)
                    Me("IntValue") = value
                End Set
            End Property

            Public Property DateValueFrom() As Date
                Get
                    Return CDate(Me("DateValueFrom"))
                End Get
                Set(ByVal value As Date)
                    Me("DateValueFrom") = value
                End Set
            End Property

            Public Property DateValueTo() As Date
                Get
                    Return CDate(Me("DateValueTo"))
                End Get
                Set(ByVal value As Date)
                    Me("DateValueTo") = value
                End Set
            End Property

            ''' <summary>
            ''' The null tests cover Active and the five value columns, but not ColName, FieldType
            ''' or FilterType.
            ''' </summary>
            Public Function IsActiveNull() As Boolean
                Return IsNull("Active")
            End Function

            Public Function IsBoolValueNull() As Boolean
                Return IsNull("BoolValue")
            End Function

            Public Function IsStringValueNull() As Boolean
                Return IsNull("StringValue")
            End Function

            Public Function IsIntValueNull() As Boolean
                Return IsNull("IntValue")
            End Function

            ''' <summary>
            ''' Each end of the date range has its own test, so a range with one end unset can still
            ''' be read one end at a time.
            ''' </summary>
            Public Function IsDateValueFromNull() As Boolean
                Return IsNull("DateValueFrom")
            End Function

            Public Function IsDateValueToNull() As Boolean
                Return IsNull("DateValueTo")
            End Function
        End Class
    End Class

End Namespace
