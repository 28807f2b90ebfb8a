' Reads the product and database version rows from an Access table when constructed, and exposes
' them as read-only text. The constructor stores the given database object, then runs two
' single-row queries on its connection: product first, then database. ExecuteReader needs that
' connection to be open already. The database value is parsed to an integer when read and turned
' back into text when the property is read.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Data.OleDb

Namespace Galtarix.Mailroom.NewSamples

  ''' <summary>
  ''' Class that represents a MDB Database Version table.
  ''' </summary>
  Public Class Version

#Region "Constants"
    Public Const T_TABLE As String = "[T_Version]"

    Public Const COL_VERSION As String = "[Version]"
    Public Const COL_VALUE As String = "[Value]"

    Public Const VERSION_PRODUCT As String = "Product"
    Public Const VERSION_DATABASE As String = "Database"
#End Region

#Region "Database Table Properties"

    Private m_DatabaseVersion As Integer

    ''' <summary>
    ''' Get the Database Version.
    ''' </summary>
    Public ReadOnly Property DatabaseVersion() As String
      Get
        ' If no Database row exists, the field keeps its default of 0, so this returns "0".
        Return CStr(m_DatabaseVersion)
      End Get
    End Property


    Private m_ProductVersion As String

    ''' <summary>
    ''' Get the Product Version.
    ''' </summary>
    Public ReadOnly Property ProductVersion() As String
      Get
        ' Nothing if no Product row was found.
        Return m_ProductVersion
      End Get
    End Property

#End Region

#Region "Database Table Variables"

    Private m_oNewSamplesDB As INewSamplesDatabase

#End Region

#Region "Constructor"

    Public Sub New(ByVal oStatDB As INewSamplesDatabase)
      m_oNewSamplesDB = oStatDB

      InternalGetProductVersion()
      InternalGetDatabaseVersion()
    End Sub

#End Region

#Region "Support Methods"

    Private Sub InternalGetProductVersion()
      Dim strCE As String = "SELECT [Value] FROM [T_Version] WHERE [Version] = 'Product';"

      Dim objDR As OleDbDataReader
      Dim objCmd As OleDbCommand = New OleDbCommand(strCE, m_oNewSamplesDB.Connection)
      objDR = objCmd.ExecuteReader(CommandBehavior.SingleResult)

      ' Only the first matching row is read; duplicate keys are ignored.
      If (objDR.Read()) Then
        m_ProductVersion = objDR.GetString(0)
      End If

      objDR.Close()
    End Sub

    Private Sub InternalGetDatabaseVersion()
      Dim strCE As String = "SELECT [Value] FROM [T_Version] WHERE [Version] = 'Database';"

      Dim objDR As OleDbDataReader
      Dim objCmd As OleDbCommand = New OleDbCommand(strCE, m_oNewSamplesDB.Connection)
      objDR = objCmd.ExecuteReader(CommandBehavior.SingleResult)

      If (objDR.Read()) Then
        ' The value is stored as text: "12" becomes 12, while non-numeric text makes CInt throw
        ' out of the constructor.
        m_DatabaseVersion = CInt(objDR.GetString(0))
      End If

      objDR.Close()
    End Sub

#End Region

  End Class 'CLASS

End Namespace
