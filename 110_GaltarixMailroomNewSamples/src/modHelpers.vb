Imports System.Reflection

Imports Galtarix.Cascade.Project
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Locator

Namespace Galtarix.Mailroom.NewSamples
Module modHelpers

#Region "Methods"

#Region "Public Methods"

    ''' <summary>
    ''' This function returns a string of columns to use as a string for a DB command. But without any table name references. 
    ''' sample return value: "Col1, Col2, Col3"
    ''' </summary>
    ''' <param name="sCol">All columns to use.</param>
    ''' <returns>Sample return value: "Col1, Col2, Col3"</returns>
    ''' <remarks></remarks>
    Friend Function GetColStr(ByVal ParamArray sCol() As String) As String

        ' Example: ("Col1", "Col2") builds "Col1, Col2, " and then the trailing separator is cut,
        ' giving "Col1, Col2". With no columns the result is Nothing, not an empty string.
        Dim nColPos As Integer
        Dim sRet As String = Nothing

        For nColPos = 0 To sCol.Length - 1
            ' Names are inserted as given, without quoting or escaping. A Nothing element throws
            ' at ToString.
            sRet = sRet & sCol(nColPos).ToString & ", "
        Next nColPos

        ' A single empty name leaves only ", ", which is not longer than 2, so Nothing is returned
        ' in that case too.
        If Not sRet Is Nothing AndAlso sRet.Length > 2 Then
            Return sRet.Substring(0, sRet.Length - 2)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' This function returns a string of columns to use as a string for a DB command. Each column is prefixed with the passed table name. 
    ''' Sample return value: "TABLE.Col1, TABLE.Col2, TABLE.Col3"
    ''' </summary>
    ''' <param name="sTable">Table name to prefix each column with.</param>
    ''' <param name="sCol">All columns to use.</param>
    ''' <returns>Sample return value: "TABLE.Col1, TABLE.Col2, TABLE.Col3"</returns>
    ''' <remarks></remarks>
    Friend Function GetColStrWithTable(ByVal sTable As String, ByVal ParamArray sCol() As String) As String

        Dim nColPos As Integer
        Dim sRet As String = Nothing

        ' Example: ("T", "A", "B") gives "T.A, T.B". No columns gives Nothing.
        For nColPos = 0 To sCol.Length - 1
            sRet = sRet & sTable & "." & sCol(nColPos).ToString & ", "
        Next nColPos

        If Not sRet Is Nothing AndAlso sRet.Length > 2 Then
            Return sRet.Substring(0, sRet.Length - 2)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' This function returns a string of columns to use for the SET command to set parameters in the DB. These paramters have to use with OleDb parameter values. No table names are used.
    ''' Sample: "Col1 = ?, Col2 = ?, Col3 = ?"
    ''' </summary>
    ''' <param name="sCol">All parameter columns</param>
    ''' <returns>Sample: "Col1 = ?, Col2 = ?, Col3 = ?"</returns>
    ''' <remarks></remarks>
    Friend Function GetColStrForSetParam(ByVal ParamArray sCol() As String) As String

        Dim nColPos As Integer
        Dim sRet As String = Nothing
        Dim sParam As String = " = ?"
        Dim sPraramSeparator As String = ", "

        ' Example: ("A", "B") gives "A = ?, B = ?". OLE DB binds ? placeholders by position, so
        ' parameters must be added to the command in the same order as these columns.
        For nColPos = 0 To sCol.Length - 1
            sRet = sRet & sCol(nColPos).ToString & sParam & sPraramSeparator
        Next nColPos

        If Not sRet Is Nothing AndAlso sRet.Length > sPraramSeparator.Length Then
            Return sRet.Substring(0, sRet.Length - sPraramSeparator.Length)
        Else
            Return Nothing
        End If

    End Function

#End Region ' Public Methods

#End Region ' Methods

End Module
End Namespace
