Option Strict Off
Option Explicit On

Imports System
Imports System.Text
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient
Imports Sydalor.Util.Data


''' <summary>
''' Maps one row of the Pay_Parm table to an object. Shared methods load rows by ID, by a
''' caller-supplied WHERE fragment, or in the two-pass P9 grouping. Gem inserts or updates depending
''' on mID, and Slet deletes by ID. All SQL is built as text, with sqlVal turning field values into
''' literals, and every database call goes through SolBase.GetInstance.
''' </summary>
Public Class Pay_Parm
	
	''' <summary>
	''' Zero (the default) or -1 marks an object not yet stored; Gem then inserts and replaces this
	''' with the identity value returned by the database.
	''' </summary>
	Private mID As Long = 0
	Private mF_ID As Long = 0
	Private mFromTable As String = Nothing
	Private mP1 As Long = 0
	Private mP2 As Long = 0
	Private mP3 As Long = 0
	Private mP4 As Long = 0
	Private mP5 As Long = 0
	Private mP6 As Long = 0
	Private mP7 As Long = 0
	Private mP8 As Long = 0
	Private mP9 As Long = 0
	Private mP10 As Long = 0
	Private mP11 As Long = 0
	Private mP12 As Long = 0
	Private mP13 As Long = 0
	Private mP14 As Long = 0
	Private mP15 As Long = 0
	Private mP16 As Long = 0
	Private mCreateDate As Date = nothing
	''' <summary>
	''' Holds the UpdateTimeStamp last read from the row; Gem's UPDATE matches on it, so it must
	''' stay equal to the stored value between a load and a save.
	''' </summary>
	Private mUpdateTimeStamp As Date = nothing
	
	
	Public property ID() As Long
		Get
			Return mID
		End Get
		Set
			mID = Value
		End Set
	End Property
	
		
	Public property F_ID() As Long
		Get
			Return mF_ID
		End Get
		Set
			mF_ID = Value
		End Set
	End Property
	
		
	Public property FromTable() As String
		Get
			Return mFromTable
		End Get
		Set
			mFromTable = Value
		End Set
	End Property
	
		
	Public property P1() As Long
		Get
			Return mP1
		End Get
		Set
			mP1 = Value
		End Set
	End Property
	
		
	Public property P2() As Long
		Get
			Return mP2
		End Get
		Set
			mP2 = Value
		End Set
	End Property
	
		
	Public property P3() As Long
		Get
			Return mP3
		End Get
		Set
			mP3 = Value
		End Set
	End Property
	
		
	Public property P4() As Long
		Get
			Return mP4
		End Get
		Set
			mP4 = Value
		End Set
	End Property
	
		
	Public property P5() As Long
		Get
			Return mP5
		End Get
		Set
			mP5 = Value
		End Set
	End Property
	
		
	Public property P6() As Long
		Get
			Return mP6
		End Get
		Set
			mP6 = Value
		End Set
	End Property
	
		
	Public property P7() As Long
		Get
			Return mP7
		End Get
		Set
			mP7 = Value
		End Set
	End Property
	
		
	Public property P8() As Long
		Get
			Return mP8
		End Get
		Set
			mP8 = Value
		End Set
	End Property
	
		
	Public property P9() As Long
		Get
			Return mP9
		End Get
		Set
			mP9 = Value
		End Set
	End Property
	
		
	Public property P10() As Long
		Get
			Return mP10
		End Get
		Set
			mP10 = Value
		End Set
	End Property
	
		
	Public property P11() As Long
		Get
			Return mP11
		End Get
		Set
			mP11 = Value
		End Set
	End Property
	
		
	Public property P12() As Long
		Get
			Return mP12
		End Get
		Set
			mP12 = Value
		End Set
	End Property
	
		
	Public property P13() As Long
		Get
			Return mP13
		End Get
		Set
			mP13 = Value
		End Set
	End Property
	
		
	Public property P14() As Long
		Get
			Return mP14
		End Get
		Set
			mP14 = Value
		End Set
	End Property
	
		
	Public property P15() As Long
		Get
			Return mP15
		End Get
		Set
			mP15 = Value
		End Set
	End Property
	
		
	Public property P16() As Long
		Get
			Return mP16
		End Get
		Set
			mP16 = Value
		End Set
	End Property
	
		
	Public property CreateDate() As Date
		Get
			Return mCreateDate
		End Get
		Set
			mCreateDate = Value
		End Set
	End Property
	
		
	Public property UpdateTimeStamp() As Date
		Get
			Return mUpdateTimeStamp
		End Get
		Set
			mUpdateTimeStamp = Value
		End Set
	End Property
	
	
	''' <summary>
	''' Constructor for a new row: mID stays 0 so the first Gem call takes the INSERT branch, and
	''' both dates keep their defaults until the database sets them.
	''' </summary>
	Public Sub New(pF_ID As Long, _
					pFromTable As String, _
					pP1 As Long, _
					pP2 As Long, _
					pP3 As Long, _
					pP4 As Long, _
					pP5 As Long, _
					pP6 As Long, _
					pP7 As Long, _
					pP8 As Long, _
					pP9 As Long, _
					pP10 As Long, _
					pP11 As Long, _
					pP12 As Long, _
					pP13 As Long, _
					pP14 As Long, _
					pP15 As Long, _
					pP16 As Long)
	
		mF_ID = pF_ID
		mFromTable = pFromTable
		mP1 = pP1
		mP2 = pP2
		mP3 = pP3
		mP4 = pP4
		mP5 = pP5
		mP6 = pP6
		mP7 = pP7
		mP8 = pP8
		mP9 = pP9
		mP10 = pP10
		mP11 = pP11
		mP12 = pP12
		mP13 = pP13
		mP14 = pP14
		mP15 = pP15
		mP16 = pP16
	End Sub
	
	
	''' <summary>
	''' Kept private so only the loading functions in this class create empty objects and fill their
	''' fields directly.
	''' </summary>
	Private Sub New()
	
	End Sub
	
	
	Private Sub New(pID As Long, _
					pF_ID As Long, _
					pFromTable As String, _
					pP1 As Long, _
					pP2 As Long, _
					pP3 As Long, _
					pP4 As Long, _
					pP5 As Long, _
					pP6 As Long, _
					pP7 As Long, _
					pP8 As Long, _
					pP9 As Long, _
					pP10 As Long, _
					pP11 As Long, _
					pP12 As Long, _
					pP13 As Long, _
					pP14 As Long, _
					pP15 As Long, _
					pP16 As Long)
	
		mID = pID
		mF_ID = pF_ID
		mFromTable = pFromTable
		mP1 = pP1
		mP2 = pP2
		mP3 = pP3
		mP4 = pP4
		mP5 = pP5
		mP6 = pP6
		mP7 = pP7
		mP8 = pP8
		mP9 = pP9
		mP10 = pP10
		mP11 = pP11
		mP12 = pP12
		mP13 = pP13
		mP14 = pP14
		mP15 = pP15
		mP16 = pP16
	End Sub
	
	
	''' <summary>
	''' Loads the row with the given ID, or returns Nothing when no row matches; only the first row
	''' read is used, and the reader is closed on both paths.
	''' </summary>
	Public Shared Function HentFraId(pId As Long) As Pay_Parm
		Dim sql As String =  "SELECT ID,F_ID,FromTable,P1,P2,P3,P4,P5,P6,P7,P8,P9,P10,P11,P12,P13,P14,P15,P16,CreateDate,UpdateTimeStamp " & _
							"FROM Pay_Parm " & _
							"WHERE ID = " & pId
		' The adapter's SelectCommand is run as a reader instead of filling a DataSet, so GetByDr
		' can read the current row by column position.
		Dim dr As IDataReader = SolBase.GetInstance().OpenDataAdapter(sql).SelectCommand.ExecuteReader()
		If (Not dr.Read()) Then
			dr.Close()
			Return Nothing
		End If
		
		Dim dbObj As New Pay_Parm()
		dbObj = GetByDr(dr)
		dr.Close()
		Return dbObj
	End Function
	
	
	''' <summary>
	''' Builds an object from the reader's current row; positions 0 to 20 must follow the SELECT
	''' list used by HentFraId and HentAlleWellness. A DBNull becomes Nothing, which CType turns
	''' into 0 for the Long fields, Nothing for FromTable and the default Date for the two dates.
	''' </summary>
	Private Shared Function GetByDr(dr As IDataReader) As Pay_Parm
		Return New Pay_Parm() With { _
							.mID = CType(IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0)), Long), _
							.mF_ID = CType(IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1)), Long), _
							.mFromTable = CType(IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2)), String), _
							.mP1 = CType(IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3)), Long), _
							.mP2 = CType(IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4)), Long), _
							.mP3 = CType(IIf(IsDBNull(dr.GetValue(5)), Nothing, dr.GetValue(5)), Long), _
							.mP4 = CType(IIf(IsDBNull(dr.GetValue(6)), Nothing, dr.GetValue(6)), Long), _
							.mP5 = CType(IIf(IsDBNull(dr.GetValue(7)), Nothing, dr.GetValue(7)), Long), _
							.mP6 = CType(IIf(IsDBNull(dr.GetValue(8)), Nothing, dr.GetValue(8)), Long), _
							.mP7 = CType(IIf(IsDBNull(dr.GetValue(9)), Nothing, dr.GetValue(9)), Long), _
							.mP8 = CType(IIf(IsDBNull(dr.GetValue(10)), Nothing, dr.GetValue(10)), Long), _
							.mP9 = CType(IIf(IsDBNull(dr.GetValue(11)), Nothing, dr.GetValue(11)), Long), _
							.mP10 = CType(IIf(IsDBNull(dr.GetValue(12)), Nothing, dr.GetValue(12)), Long), _
							.mP11 = CType(IIf(IsDBNull(dr.GetValue(13)), Nothing, dr.GetValue(13)), Long), _
							.mP12 = CType(IIf(IsDBNull(dr.GetValue(14)), Nothing, dr.GetValue(14)), Long), _
							.mP13 = CType(IIf(IsDBNull(dr.GetValue(15)), Nothing, dr.GetValue(15)), Long), _
							.mP14 = CType(IIf(IsDBNull(dr.GetValue(16)), Nothing, dr.GetValue(16)), Long), _
							.mP15 = CType(IIf(IsDBNull(dr.GetValue(17)), Nothing, dr.GetValue(17)), Long), _
							.mP16 = CType(IIf(IsDBNull(dr.GetValue(18)), Nothing, dr.GetValue(18)), Long), _
							.mCreateDate = CType(IIf(IsDBNull(dr.GetValue(19)), Nothing, dr.GetValue(19)), Date), _
							.mUpdateTimeStamp = CType(IIf(IsDBNull(dr.GetValue(20)), Nothing, dr.GetValue(20)), Date)}
	
	End Function
	
	
	''' <summary>
	''' Saves the object and returns whether the database reported a nonzero result; an mID other
	''' than 0 and -1 updates the existing row, and anything else inserts a new one.
	''' </summary>
	Public Function Gem() As Boolean
		Dim sql As String
		If mId <> -1 And mId <> 0 Then
			' The WHERE clause matches both the ID and the timestamp read earlier, so if the row
			' changed since this object was loaded, no row is updated, retval is 0 and Gem returns
			' False without touching the object.
			sql = "UPDATE Pay_Parm SET " & _
					"F_ID = " & sqlVal(mF_ID) & ", " & _
					"FromTable =" & sqlVal(mFromTable) & ", " & _
					"P1 =" & sqlVal(mP1) & ", " & _
					"P2 =" & sqlVal(mP2) & ", " & _
					"P3 =" & sqlVal(mP3) & ", " & _
					"P4 =" & sqlVal(mP4) & ", " & _
					"P5 =" & sqlVal(mP5) & ", " & _
					"P6 =" & sqlVal(mP6) & ", " & _
					"P7 =" & sqlVal(mP7) & ", " & _
					"P8 =" & sqlVal(mP8) & ", " & _
					"P9 =" & sqlVal(mP9) & ", " & _
					"P10 =" & sqlVal(mP10) & ", " & _
					"P11 =" & sqlVal(mP11) & ", " & _
					"P12 =" & sqlVal(mP12) & ", " & _
					"P13 =" & sqlVal(mP13) & ", " & _
					"P14 =" & sqlVal(mP14) & ", " & _
					"P15 =" & sqlVal(mP15) & ", " & _
					"P16 =" & sqlVal(mP16) & ", " & _
					"UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) " & _
					"WHERE ID = " & mId & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp) & "" 

			' Only a nonzero result counts as success, and only then is the new server timestamp
			' read back, so a later Gem call on the same object matches the row again.
			Dim retval As Long = SolBase.GetInstance().ExecuteQuery(sql, Nothing)
			If (retval) Then 
				SetLastUpdateAfterInsertUpdate()
			End If
			Return CType(retval, Boolean)
		Else
			' The INSERT and SELECT @@IDENTITY run as one batch so the scalar result is the ID
			' generated by this insert; CreateDate is not in the column list and is left to the
			' database.
			sql = "INSERT INTO Pay_Parm " & _
					"(F_ID, " & _
					"FromTable, " & _
					"P1, " & _
					"P2, " & _
					"P3, " & _
					"P4, " & _
					"P5, " & _
					"P6, " & _
					"P7, " & _
					"P8, " & _
					"P9, " & _
					"P10, " & _
					"P11, " & _
					"P12, " & _
					"P13, " & _
					"P14, " & _
					"P15, " & _
					"P16, " & _
					"UpdateTimeStamp) " & _
					"VALUES " & _
					"(" & sqlVal(mF_ID) & ", " & _
					"" & sqlVal(mFromTable) & ", " & _
					"" & sqlVal(mP1) & ", " & _
					"" & sqlVal(mP2) & ", " & _
					"" & sqlVal(mP3) & ", " & _
					"" & sqlVal(mP4) & ", " & _
					"" & sqlVal(mP5) & ", " & _
					"" & sqlVal(mP6) & ", " & _
					"" & sqlVal(mP7) & ", " & _
					"" & sqlVal(mP8) & ", " & _
					"" & sqlVal(mP9) & ", " & _
					"" & sqlVal(mP10) & ", " & _
					"" & sqlVal(mP11) & ", " & _
					"" & sqlVal(mP12) & ", " & _
					"" & sqlVal(mP13) & ", " & _
					"" & sqlVal(mP14) & ", " & _
					"" & sqlVal(mP15) & ", " & _
					"" & sqlVal(mP16) & ", " & _
					"CONVERT(DATETIME, getdate(), 120)); " & _
					"SELECT   @@IDENTITY AS NewID;"

			' Storing the identity in mID makes a second Gem call on this object take the UPDATE
			' branch; a result of 0 leaves the object looking unsaved and makes Gem return False.
			mID = CType(SolBase.GetInstance.ExecuteScalar(sql, Nothing), Long)
			If (mID) Then
				SetLastUpdateAfterInsertUpdate()
			End If
			Return CType(IIf(mID, True, False), Boolean)
		End If
		
	End Function
	
	
	''' <summary>
	''' Deletes the row with mID and returns True when the query result is nonzero; only -1 is
	''' rejected before the database is called.
	''' </summary>
	Public Function Slet() As Boolean
		If (mId = -1) Then
			Throw New InvalidOperationException("Unable to delete Pay_Parm, as it doesn't have a primary key")
		End If
		
		Return CType(SolBase.GetInstance.ExecuteQuery("DELETE FROM Pay_Parm WHERE ID = " & mID, Nothing), Boolean)
	End Function
	
	
	''' <summary>
	''' Lists every instance field found by reflection, private ones included, so the output shows
	''' the m-prefixed names, for example "Pay_Parm [mID = 5, mF_ID = 2, ...]". A field added to the
	''' class appears here without any change.
	''' </summary>
	Public Overrides Function ToString() As String
		Dim sb As StringBuilder = New StringBuilder()
		sb.Append(Me.GetType().Name)
		sb.Append(" [")
		
		Dim fields() As System.Reflection.FieldInfo = Me.GetType().GetFields( _
										System.Reflection.BindingFlags.Instance Or _
										System.Reflection.BindingFlags.Public Or _
										System.Reflection.BindingFlags.NonPublic)
		
		Dim i As Integer
		For i = 0 To fields.Length - 1
			If (i > 0) Then
				sb.Append(", ")
			End If
			sb.Append(fields(i).Name)
			sb.Append(" = ")
			sb.Append(fields(i).GetValue(Me))
		Next i
		
		sb.Append("]")
		
		Return sb.ToString()
	End Function
	
	
	''' <summary>
	''' Turns a field value into a SQL literal for the concatenated statements. The case is chosen
	''' from the lowercased runtime type name, so a boxed Long reports System.Int64 and matches
	''' "system.int64", while an unlisted type falls through to plain ToString.
	''' </summary>
	Private Function sqlVal(vValue As Object) As String
		' A FromTable left as Nothing arrives here as Nothing and becomes NULL; the Long and Date
		' fields are value types and never take this branch.
		If (vValue Is Nothing) Then
			Return "NULL"
		End If
		
		Select Case LCase(vValue.GetType.ToString)
			Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
				Return vValue.ToString
			Case "system.string"
				' Single quotes are doubled so the text stays one literal: it's becomes 'it''s'.
				Return "'" & vValue.ToString.Replace("'", "''") & "'"
			Case "system.boolean"
				Return IIf(vValue, "1", "0")
			' Year, Month and the other members are read through late binding on the Object, which
			' Option Strict Off allows.
			Case "system.datetime"
				Dim myValue As String = ""
				Dim myDatePart As String
				
				Dim vYear As String = vValue.Year.ToString
				Dim vMonth As String = vValue.Month.ToString
				Dim vDay As String = vValue.Day.ToString
				Dim vMilliSecond As String = vValue.Millisecond.ToString
				Dim vTimeToLongString As String = CDate(vValue).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
				
				' Month and day are padded to two digits, so month 3 gives "03".
				Dim myMonth As String  = IIf(vMonth.Length < 2, "0" & vMonth, vMonth)
				Dim myDay As String    = IIf(vDay.Length < 2,   "0" & vDay,   vDay)
				Dim myTime As String
				
				' The millisecond count is left-padded to three digits: 45 has length 2, gets "0"
				' and becomes "045", and 7 becomes "007".
				Select case vMilliSecond.Length
					Case 0
						myTime = "000"
					Case 1
						myTime = "00"
					Case 2
						myTime = "0"
					Case Else
						myTime = ""
				End select
				
				myTime += vMilliSecond
				myDatePart = vYear & "-" & myMonth & "-" & myDay
				
				Dim myTimePart As String
				' When the formatted time is not the eight characters of HH:mm:ss, the time part
				' falls back to midnight with zero milliseconds.
				If (vTimeToLongString.Length <> 8) Then
					myTimePart = "00:00:00.000"
				Else
					myTimePart = vTimeToLongString & "." & myTime
				End If
				
				' For 09:07:02 with 45 ms the time part is "09:07:02.045" inside CONVERT(DATETIME,
				' '...', 120); milliseconds are kept because Gem compares UpdateTimeStamp for
				' equality.
				myValue = "CONVERT(DATETIME, '" & myDatePart & " " & myTimePart & "', 120)"
				Return myValue
			
			Case Else
				Return vValue.ToString
		End Select
	End Function
	
	
	''' <summary>
	''' Reads the timestamp that the INSERT or UPDATE just wrote, so mUpdateTimeStamp matches the
	''' row for the next concurrency check; it relies on mID already holding the row's ID.
	''' </summary>
	Private Sub SetLastUpdateAfterInsertUpdate()
		Dim sql As String =  "Select UpdateTimeStamp FROM Pay_Parm WHERE ID = " & mID
		mUpdateTimeStamp = CType(SolBase.GetInstance.ExecuteScalar(sql, Nothing), Date)
	End Sub
	
	
	''' <summary>
	''' Returns all rows matching pWhere, which is placed verbatim after WHERE; the default "1 = 1"
	''' matches every row. A nonzero pTop adds TOP pTop, so pTop 10 returns at most 10 rows, while 0
	''' returns all.
	''' </summary>
	Public Shared Function HentAlle(Optional pWhere As String = "1 = 1", Optional pTop As Integer = 0) As ArrayList
		Dim ds As New DataSet()
		If (pTop) Then
			SolBase.GetInstance().FillDataSet( _
				"SELECT TOP " & pTop & " ID,F_ID,FromTable,P1,P2,P3,P4,P5,P6,P7,P8,P9,P10,P11,P12,P13,P14,P15,P16,CreateDate,UpdateTimeStamp " & _
				"FROM Pay_Parm " & _
				"WHERE " & pWhere, ds, "Pay_Parm", True)
		Else
			SolBase.GetInstance.FillDataSet( _
				"SELECT  ID,F_ID,FromTable,P1,P2,P3,P4,P5,P6,P7,P8,P9,P10,P11,P12,P13,P14,P15,P16,CreateDate,UpdateTimeStamp " & _
				"FROM Pay_Parm " & _
				"WHERE " & pWhere, ds, "Pay_Parm", True)
		End If
		
		Dim alP1 As New ArrayList()
		' The rows were filled into a table named "Pay_Parm", the name GetByDs looks up.
		Return GetByDs(ds, "Pay_Parm")
	End Function
	
	
	''' <summary>
	''' Converts each row of the "Pay_Parm" table into an object by column position, in the same
	''' order as the SELECT list in HentAlle; DBNull gives 0 for Long fields, Nothing for FromTable
	''' and the default Date for the dates.
	''' </summary>
	Private Shared Function GetByDs(dataset As DataSet, Pay_Parm As String) As ArrayList
		Dim listRetur As New ArrayList()
		
		Dim table As DataTable = dataset.Tables("Pay_Parm")
		Dim row As Integer
		For row = 0 To table.Rows.Count - 1
			Dim dbObj As New Pay_Parm()
			
			If (IsDBNull(table.Rows(row)(0))) Then
				dbObj.ID = Nothing
			Else
				dbObj.ID = CType(table.Rows(row)(0), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(1))) Then
				dbObj.F_ID = Nothing
			Else
				dbObj.F_ID = CType(table.Rows(row)(1), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(2))) Then
				dbObj.FromTable = Nothing
			Else
				dbObj.FromTable = CType(table.Rows(row)(2), String)
			End If
			
			If (IsDBNull(table.Rows(row)(3))) Then
				dbObj.P1 = Nothing
			Else
				dbObj.P1 = CType(table.Rows(row)(3), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(4))) Then
				dbObj.P2 = Nothing
			Else
				dbObj.P2 = CType(table.Rows(row)(4), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(5))) Then
				dbObj.P3 = Nothing
			Else
				dbObj.P3 = CType(table.Rows(row)(5), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(6))) Then
				dbObj.P4 = Nothing
			Else
				dbObj.P4 = CType(table.Rows(row)(6), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(7))) Then
				dbObj.P5 = Nothing
			Else
				dbObj.P5 = CType(table.Rows(row)(7), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(8))) Then
				dbObj.P6 = Nothing
			Else
				dbObj.P6 = CType(table.Rows(row)(8), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(9))) Then
				dbObj.P7 = Nothing
			Else
				dbObj.P7 = CType(table.Rows(row)(9), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(10))) Then
				dbObj.P8 = Nothing
			Else
				dbObj.P8 = CType(table.Rows(row)(10), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(11))) Then
				dbObj.P9 = Nothing
			Else
				dbObj.P9 = CType(table.Rows(row)(11), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(12))) Then
				dbObj.P10 = Nothing
			Else
				dbObj.P10 = CType(table.Rows(row)(12), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(13))) Then
				dbObj.P11 = Nothing
			Else
				dbObj.P11 = CType(table.Rows(row)(13), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(14))) Then
				dbObj.P12 = Nothing
			Else
				dbObj.P12 = CType(table.Rows(row)(14), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(15))) Then
				dbObj.P13 = Nothing
			Else
				dbObj.P13 = CType(table.Rows(row)(15), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(16))) Then
				dbObj.P14 = Nothing
			Else
				dbObj.P14 = CType(table.Rows(row)(16), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(17))) Then
				dbObj.P15 = Nothing
			Else
				dbObj.P15 = CType(table.Rows(row)(17), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(18))) Then
				dbObj.P16 = Nothing
			Else
				dbObj.P16 = CType(table.Rows(row)(18), Long)
			End If
			
			If (IsDBNull(table.Rows(row)(19))) Then
				dbObj.CreateDate = Nothing
			Else
				dbObj.CreateDate = CType(table.Rows(row)(19), Date)
			End If
			
			If (IsDBNull(table.Rows(row)(20))) Then
				dbObj.UpdateTimeStamp = Nothing
			Else
				dbObj.UpdateTimeStamp = CType(table.Rows(row)(20), Date)
			End If
			
			' Objects are added in the DataTable's row order, so any ordering has to come from the
			' query.
			listRetur.Add(dbObj)
		Next row
		
		table = Nothing
		
		Return listRetur
	End Function
	
	
	''' <summary>
	''' Maps an enum value to its column name for GetUniqueValues; a value outside the enum gives an
	''' empty string.
	''' </summary>
	Private Shared Function getVariableName(vVariable As Variable) As String
		Select Case vVariable
			Case Variable.ID
				Return "ID"
			Case Variable.F_ID
				Return "F_ID"
			Case Variable.FromTable
				Return "FromTable"
			Case Variable.P1
				Return "P1"
			Case Variable.P2
				Return "P2"
			Case Variable.P3
				Return "P3"
			Case Variable.P4
				Return "P4"
			Case Variable.P5
				Return "P5"
			Case Variable.P6
				Return "P6"
			Case Variable.P7
				Return "P7"
			Case Variable.P8
				Return "P8"
			Case Variable.P9
				Return "P9"
			Case Variable.P10
				Return "P10"
			Case Variable.P11
				Return "P11"
			Case Variable.P12
				Return "P12"
			Case Variable.P13
				Return "P13"
			Case Variable.P14
				Return "P14"
			Case Variable.P15
				Return "P15"
			Case Variable.P16
				Return "P16"
			Case Variable.CreateDate
				Return "CreateDate"
			Case Variable.UpdateTimeStamp
				Return "UpdateTimeStamp"
		Case Else
				Return ""
		End Select
	End Function
	
	
	''' <summary>
	''' Returns the distinct values of one column among rows matching pWhere, sorted by that column,
	''' each as a string; a NULL becomes an empty string, and numbers come back as text such as
	''' "42".
	''' </summary>
	Public Shared Function GetUniqueValues(vVariable As Variable, Optional pWhere As String = "1 = 1") As ArrayList
		Dim alRetur As New ArrayList()
		Dim ds As New DataSet()
		
		Dim sql As String               = Nothing
		dim fieldName                   = getVariableName(vVariable)
		
		sql  = "SELECT DISTINCT " & fieldName.ToString() & " FROM Pay_Parm "
		sql += "WHERE " & pWhere & " "
		sql += "ORDER BY " & fieldName.ToString()
		
		SolBase.GetInstance.FillDataSet(sql, ds, "Pay_Parm", True)
		
		Dim table As DataTable
		Dim row As Integer
		table = ds.Tables("Pay_Parm")
		For row = 0 To table.Rows.Count - 1
			alRetur.Add(IIf(IsDBNull(table.Rows(row)(0)), "", table.Rows(row)(0).ToString()))
		Next row
		
		table = Nothing
		
		Return alRetur
	End Function
	
	
	''' <summary>
	''' Lists the columns GetUniqueValues can query; getVariableName matches on the members, not on
	''' their numeric values.
	''' </summary>
	Public Enum Variable
		ID
		F_ID
		FromTable
		P1
		P2
		P3
		P4
		P5
		P6
		P7
		P8
		P9
		P10
		P11
		P12
		P13
		P14
		P15
		P16
		CreateDate
		UpdateTimeStamp
	End Enum 
	

	''' <summary>
	''' Collects rows matching pWhere in two passes: first every row with P9 equal to 0, then at
	''' most one row per positive P9 value, so rows with negative P9 are in neither result. pWhere
	''' is wrapped in parentheses in both queries so an OR inside it cannot bypass the P9 condition.
	''' </summary>
	Public shared Function HentAlleWellness(byVal pWhere As String) as ArrayList
		Dim adapter as SqlClient.SqlDataAdapter
		Dim dr as iDataReader
		Dim alRetur as New ArrayList()
		
		' Først ser vi på nedringsbetalinger
		adapter = SolBase.GetInstance.OpenDataAdapter( "SELECT  ID,F_ID,FromTable,P1,P2,P3,P4,P5,P6,P7,P8,P9,P10,P11,P12,P13,P14,P15,P16,CreateDate,UpdateTimeStamp " & _
																"FROM Pay_Parm " & _
																"WHERE (P9=0)AND(" & pWhere & ")")
		If Not(adapter Is Nothing) Then
			dr = adapter.SelectCommand.ExecuteReader()
			If Not(dr Is Nothing) Then
				' Rows with P9 = 0 are all kept, in the order the reader returns them.
				While dr.Read()
					Dim item as Pay_Parm=GetByDr(dr)
					alRetur.Add(item)
				End While
				dr.Close()
			End If     
		End If
		
		' Dernæst ser vi på opdateringsbetalinger
		adapter = SolBase.GetInstance.OpenDataAdapter( "SELECT  ID,F_ID,FromTable,P1,P2,P3,P4,P5,P6,P7,P8,P9,P10,P11,P12,P13,P14,P15,P16,CreateDate,UpdateTimeStamp " & _
																"FROM Pay_Parm " & _
																"WHERE  (P9> 0) AND (" & pWhere & ")")
		If Not(adapter Is Nothing) Then
			dr = adapter.SelectCommand.ExecuteReader()
			If Not(dr Is Nothing) Then
				' Keyed by P9, the SortedList keeps only the first row read for each P9 value and
				' yields them in ascending P9 order: rows read with P9 7, 3, 7 give the first
				' 7-row and the 3-row, appended as 3 then 7.
				Dim lstUpdatedTo as new SortedList
				While dr.Read()
					Dim item as Pay_Parm=GetByDr(dr)
					If (lstUpdatedTo.IndexOfKey(item.P9) < 0) Then
						lstUpdatedTo.Add(item.P9,item)
					End If
				End While
				dr.Close()
				
				Dim objItem as object
				' These rows are appended after all P9 = 0 rows, so the list always holds the zero
				' group first, then the sorted positive group.
				for each objItem in lstUpdatedTo.Values
					dim item as Pay_Parm=ctype(objItem,Pay_Parm)
					alRetur.Add(item)
				Next
			End If     
		End If
		
		Return alRetur
	End Function
	
End Class
