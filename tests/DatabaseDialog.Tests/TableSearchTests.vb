' Drives the lookup dialog's search against a PostgreSQL table reached through ODBC. The
' constructor creates the table and fills it with three customers, and Dispose drops it, both
' through Execute. Run shows the dialog modally and, from Application.Idle, hands it to the test's
' steps in order, retrying each step until it returns True. The steps read the result grid through
' Grid and close the dialog with OK or Cancel, and Run then returns what ShowDialog gave back.
Imports System.Data.Odbc
Imports Galtarix.Memphis.TreeGrid

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The table search of the script dialog over a table of the local PostgreSQL data source GaltarixTest (through the
''' ADODB stand-in's ODBC connection).
''' </summary>
Public Class TableSearchTests
    Implements IDisposable

    Private Const ConnectionString As String = "DSN=GaltarixTest;UID=galtarix;PWD=galtarix"
    ''' <summary>
    ''' The name takes 8 of the Guid's 32 hex digits, so each test instance gets its own table.
    ''' </summary>
    Private ReadOnly _table As String = "customers_" & Guid.NewGuid().ToString("N").Substring(0, 8)

    Public Sub New()
        ' The column names are quoted so that PostgreSQL keeps their mixed case instead of folding
        ' them to lower case.
        Execute("CREATE TABLE " & _table & " (""Name"" varchar(40), ""City"" varchar(40))")
        For Each customer In {("Maier", "Bonn"), ("Marx", "Trier"), ("Schulz", "Kiel")}
            ' ODBC binds "?" markers by position, so the values must be added in column order.
            Execute("INSERT INTO " & _table & " VALUES (?, ?)", customer.Item1, customer.Item2)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Execute("DROP TABLE " & _table)
    End Sub

    Private Shared Sub Execute(sql As String, ParamArray values As String())
        Using connection As New OdbcConnection(ConnectionString), command As New OdbcCommand(sql, connection)
            ' The parameters are bound before the connection opens, and each call uses its own
            ' connection.
            For Each value In values
                command.Parameters.AddWithValue("?", value)
            Next
            connection.Open()
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Runs the search and, each time the dialog's loop is idle, tries the next step until it is taken.</summary>
    Private Shared Function Run(lookup As DBLookupODBC, table As String, ParamArray steps As Func(Of Form, Boolean)()) As String()
        Dim nextStep As Integer = 0
        Dim onIdle As EventHandler = Sub(sender, e)
                                         ' Only the topmost visible form is driven, and only once
                                         ' it is the dialog, so idle events fired before the
                                         ' dialog shows do nothing.
                                         Dim shown = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                                         If shown Is Nothing OrElse shown.GetType().Name <> "frmDBLookupSQL" OrElse nextStep >= steps.Length Then Return
                                         ' The counter is advanced before the step runs and is
                                         ' taken back if the step returns False, so that step is
                                         ' tried again on the next idle.
                                         nextStep += 1
                                         If Not steps(nextStep - 1)(shown) Then nextStep -= 1
                                     End Sub
        AddHandler Application.Idle, onIdle
        Try
            Return lookup.ShowDialog(ConnectionString, table)
        Finally
            ' Application.Idle is shared across the process, so the handler is removed even when
            ' ShowDialog throws.
            RemoveHandler Application.Idle, onIdle
        End Try
    End Function

    Private Shared Function Grid(dialog As Form) As AxMpsTreeGrid
        ' The search also covers nested controls, and a missing grid throws at index 0.
        Return DirectCast(dialog.Controls.Find("Tree_Alternatives", True)(0), AxMpsTreeGrid)
    End Function

    <Fact>
    Public Sub Search_FindsTwoRows_AndHandsBackThePickedOne()
        Dim lookup As New DBLookupODBC() With {.SearchImmediately = True, .InitialQueryVals = {"Ma*", ""}, .Wildcard = Main.enumWildcard.WCNone}
        Dim shownRows As New List(Of String)

        Dim picked = Run(lookup, _table,
            Function(dialog)
                Dim rows = Grid(dialog)
                ' Row 0 is taken as the header, so two matches give a ListCount of 3; until then
                ' the grid is not filled and the step is retried.
                If rows.ListCount < 3 Then Return False
                shownRows.AddRange({rows.CellText(1, 0), rows.CellText(2, 0)})
                rows.ListIndex = 2
                DirectCast(dialog.Controls.Find("btnOK", True)(0), Button).PerformClick()
                Return True
            End Function)

        Assert.Equal({"Maier", "Marx"}, shownRows.OrderBy(Function(s) s))
        ' The row order is not assumed: row 2's name picks its city, so Marx gives {"Marx",
        ' "Trier"}.
        Assert.Equal({shownRows(1), If(shownRows(1) = "Maier", "Bonn", "Trier")}, picked)
    End Sub

    <Fact>
    Public Sub Search_WithoutMatch_ShowsNoRows_AndHandsBackNothing()
        Dim lookup As New DBLookupODBC() With {.SearchImmediately = True, .InitialQueryVals = {"Zz*", ""}}
        Dim rowCount As Integer = -1

        Dim picked = Run(lookup, _table,
            Function(dialog)
                rowCount = Grid(dialog).ListCount
                DirectCast(dialog.Controls.Find("btnCancel", True)(0), Button).PerformClick()
                Return True
            End Function)

        ' A ListCount of 1 is the header row alone.
        Assert.Equal(1, rowCount)
        Assert.Empty(picked)
    End Sub

End Class
