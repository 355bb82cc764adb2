' Reads history data using a connection string given at construction. getSenderDatetime runs the
' SP_Historik stored procedure for one sender and a from/to range passed as text. It turns each
' result row into a HistorikData holding the sender, the command and a parsed timestamp. MinDate
' takes the first Master_INCOMMING row by ID as the earliest date and falls back to yesterday. In
' getSenderDatetime, errors while executing or reading are shown in a message box, and the rows
' read so far are returned.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms
Imports Sydalor.Util.DataLayer
Namespace Classes
Public Class SP_Historik

  Private mConnectionString As String
  Public Sub New(pConnectionString As String)
    Me.mConnectionString = pConnectionString
  End Sub

  Public Function getSenderDatetime(pSenderID As Int64, pFromDatetime As String, pToDatetime As String) As List(Of SP_Historik.HistorikData)
    Dim lyCon As SqlConnection
    Dim lyCmd As SqlCommand
    Dim lyReader As SqlDataReader = Nothing

    lyCon = New SqlConnection(mConnectionString)
    lyCmd = New SqlCommand("SP_Historik", lyCon)
    lyCmd.CommandType = Data.CommandType.StoredProcedure
    With lyCmd
      .Parameters.Add("@SP_Sender", SqlDbType.BigInt)
      .Parameters.Add("@SP_FromDate", SqlDbType.NVarChar)
      .Parameters.Add("@SP_ToDate", SqlDbType.NVarChar)

      .Parameters("@SP_Sender").Value = pSenderID
      .Parameters("@SP_FromDate").Value = pFromDatetime
      .Parameters("@SP_ToDate").Value = pToDatetime

      .CommandType = Data.CommandType.StoredProcedure
    End With

    lyCon.Open()
    Try
      ' If execution fails, the message is shown and lyReader stays Nothing, so the method returns
      ' an empty list.
      lyReader = lyCmd.ExecuteReader()
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try

    Dim lyList As New List(Of SP_Historik.HistorikData)
    Dim lyRow As SP_Historik.HistorikData
    Try
      If lyReader IsNot Nothing Then
        With lyReader
          While lyReader.Read()
            ' Every column goes through ToString, so DBNull values become empty strings. The third
            ' column is parsed back into a date by HistorikData.
            lyRow = New SP_Historik.HistorikData( _
                                           lyReader.GetValue(0).ToString, lyReader.GetValue(1).ToString, lyReader.GetValue(2).ToString)
            lyList.Add(lyRow)
          End While
        End With
        lyReader.Close()
      End If
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
    lyCon.Close()
    Return lyList

  End Function

  ''' <summary>
  ''' Starts from yesterday's date with the time stripped. The first row's Datetime replaces it only
  ''' when that column is text that parses as a date. Finally closes the reader and the connection
  ''' on every path.
  ''' </summary>
  Friend Function MinDate() As Date
    Dim lyCon As SqlConnection
    Dim lyCmd As SqlCommand
    Dim lyReader As SqlDataReader = Nothing
    Dim ldMinDate As Date
    lyCon = New SqlConnection(mConnectionString)
    lyCmd = New SqlCommand("SELECT TOP 1 [Datetime] FROM [Master_INCOMMING] order by ID", lyCon)
    lyCon.Open()
    Try
    lyReader = lyCmd.ExecuteReader()
    If lyReader Is Nothing Then
      ldMinDate = DateTime.Now
      ldMinDate = ldMinDate.AddDays(-1)
      Return ldMinDate.Date
    End If
    ldMinDate = DateTime.Now
    ldMinDate = ldMinDate.AddDays(-1)
    ldMinDate = ldMinDate.Date
    If lyReader.Read() Then
      Date.TryParse(lyReader.GetString(0), ldMinDate)
    End If
    Return ldMinDate.Date
    Finally
      If lyReader IsNot Nothing Then lyReader.Close()
      lyCon.Close()
    End Try
  End Function

  ''' <summary>
  ''' tid stays DateTime.MinValue when d does not parse, because TryParse writes the default value
  ''' on failure.
  ''' </summary>
  Public Class HistorikData

    Public sender As String
    Public command As String

    Protected tid As DateTime
    Public Sub New(s As String, c As String, d As String)
      sender = s
      command = c

      DateTime.TryParse(d, tid)
    End Sub

    Public Property tidDT() As DateTime
      Get
        Return tid
      End Get
      Set(value As DateTime)
        tid = value
      End Set
    End Property

    Public ReadOnly Property tidStr() As String
      Get
        Return tid.ToString("dd-MM-yyyy HH:mm:ss")
      End Get
    End Property

  End Class
End Class
End Namespace
