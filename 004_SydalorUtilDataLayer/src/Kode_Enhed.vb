Imports Sydalor.Util.Data

''' <summary>
''' Maps one row of the Kode_Enhed table to an object; rows are read through HentFraId, HentFraKode
''' and HentAlle, and written through Gem and Slet, all via the shared SolBase.GetInstance
''' connection.
''' </summary>
Public Class Kode_Enhed

#Region " Properties "
	
	''' <summary>
	''' Starts at 0, because Nothing for a Long is 0. Gem treats 0 or -1 as a row not yet stored and
	''' inserts it; any other value is updated by key.
	''' </summary>
	Private mID As Long = Nothing
	Public Property ID() As Long
		Get
				Return mID
		End Get
		Set(ByVal Value As Long)
			mID = Value
			End Set
	End Property
	
	Private mkode As String = Nothing
	Public Property kode() As String
		Get
				Return mkode
		End Get
		Set(ByVal Value As String)
			mkode = Value
			End Set
	End Property
	
	Private menhed As String = Nothing
	Public Property enhed() As String
		Get
				Return menhed
		End Get
		Set(ByVal Value As String)
			menhed = Value
			End Set
	End Property
	
	Private mCreateDate As Date = Nothing
	Public Property CreateDate() As Date
		Get
				Return mCreateDate
		End Get
		Set(ByVal Value As Date)
			mCreateDate = Value
			End Set
	End Property
	
	''' <summary>
	''' Serves as a concurrency token: Gem only updates the row whose stored UpdateTimeStamp still
	''' equals this value, and refreshes it after each successful save.
	''' </summary>
	Private mUpdateTimeStamp As Date = Nothing
	Public Property UpdateTimeStamp() As Date
		Get
				Return mUpdateTimeStamp
		End Get
		Set(ByVal Value As Date)
			mUpdateTimeStamp = Value
			End Set
	End Property
	
#End Region



#Region " Sub New "
	
	''' <summary>
	''' Leaves mID at 0, so the first Gem call inserts a new row. CreateDate is kept only on the
	''' object, because Gem's INSERT does not send it.
	''' </summary>
	Public Sub New(ByVal pkode As String, ByVal penhed As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
		mkode = pkode
		menhed = penhed
		mCreateDate = pCreateDate
		mUpdateTimeStamp = pUpdateTimeStamp
	End Sub
	
	''' <summary>
	''' Used by GetByDr and GetByDs to create an empty instance before they fill its fields from a
	''' data row.
	''' </summary>
	Private Sub New()
		
	End Sub
	
	Private Sub New(ByVal pID As Long, ByVal pkode As String, ByVal penhed As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
		mID = pID
		mkode = pkode
		menhed = penhed
		mCreateDate = pCreateDate
		mUpdateTimeStamp = pUpdateTimeStamp
	End Sub
#End Region

#Region "Hent/Opret  Objekter"
     ''' <summary>
     ''' Only the first returned row is used. The reader is closed on both the not-found path and
     ''' the found path, and Nothing is returned when no row matches.
     ''' </summary>
     Public Shared Function HentFraId(ByVal pId as Long) As Kode_Enhed
        Dim dr As IDataReader
        Dim sprocGetkode_Enhed As IDbCommand = SolBase.GetInstance.OpenDataAdapter("SELECT ID,kode,enhed,CreateDate,UpdateTimeStamp FROM Kode_Enhed WHERE ID = " & pId).SelectCommand
        dr = sprocGetkode_Enhed.ExecuteReader

        If dr.Read = False Then
            dr.Close()
            Return Nothing

        End If

        Dim de As New Kode_Enhed
        Dim nKode_Enhed As Kode_Enhed = GetByDr(dr)
        dr.Close()
        Return nKode_Enhed
        End Function

     Public Shared Function HentFraKode(ByVal pKode As String) As Kode_Enhed
        Dim dr As IDataReader
        ' Apostrophes are doubled so the code sits inside a SQL string literal; for example,
        ' O'Hara becomes 'O''Hara'. If several rows share the code, only the first one read is
        ' returned.
        Dim sprocGetkode_Enhed As IDbCommand = SolBase.GetInstance.OpenDataAdapter("SELECT ID,kode,enhed,CreateDate,UpdateTimeStamp FROM Kode_Enhed WHERE Kode = '" & Replace(pKode, "'", "''") & "'").SelectCommand
        dr = sprocGetkode_Enhed.ExecuteReader

        If dr.Read = False Then
            dr.Close()
            Return Nothing

        End If

        Dim de As New Kode_Enhed
        Dim nKode_Enhed As Kode_Enhed = GetByDr(dr)
        dr.Close()
        Return nKode_Enhed
        End Function
	
	''' <summary>
	''' Depends on the column order of the SELECT lists in HentFraId and HentFraKode (ID, kode,
	''' enhed, CreateDate, UpdateTimeStamp). A DBNull becomes Nothing, which gives 0 for the ID,
	''' Nothing for the strings and the default Date for the dates.
	''' </summary>
	Private Shared Function GetByDr(ByVal dr As IDataReader) As Kode_Enhed
		
		Dim nkode_Enhed As New Kode_Enhed
		nkode_Enhed.mID = IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0))
		nkode_Enhed.mkode = IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1))
		nkode_Enhed.menhed = IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2))
		nkode_Enhed.mCreateDate = IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3))
		nkode_Enhed.mUpdateTimeStamp = IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4))

		Return nkode_Enhed
			
	End Function

#End Region

#Region "Gem og slet data"
	''' <summary>
	''' Returns False when an UPDATE touches no rows, which happens when the row was deleted or its
	''' stamp changed. For example, if an object is loaded with stamp T1 and another save then sets
	''' T2, the WHERE clause no longer matches and mUpdateTimeStamp stays at T1.
	''' </summary>
	Public Function Gem() As Boolean
		
		Dim sKommando As String
		If mID <> -1 And mID <> 0 Then
			sKommando = "UPDATE Kode_Enhed SET kode = " & sqlVal(mkode) & ", enhed =" & sqlVal(menhed) & ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)
			Dim nRowsAffected As Long = SolBase.GetInstance.ExecuteQuery(sKommando, Nothing)
			' Re-reading the stamp is needed so that a second Gem on the same object matches the
			' value the server just wrote; without it, the second save would affect 0 rows.
			If nRowsAffected <> 0 Then SetLastUpdateAfterInsertUpdate()
			Return (nRowsAffected <> 0)

		Else
			' The new key is read with @@IDENTITY in the same batch, and ExecuteScalar returns it
			' into mID; the server sets UpdateTimeStamp itself with getdate().
			sKommando = "INSERT INTO Kode_Enhed (kode, enhed, UpdateTimeStamp) VALUES (" & sqlVal(mkode) & ", " & sqlVal(menhed) & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"
			mID = SolBase.GetInstance.ExecuteScalar(sKommando, Nothing)
			' A returned key of 0 is treated as a failed insert, and the stamp is then not
			' fetched.
			If mID <> 0 Then SetLastUpdateAfterInsertUpdate()
			Return (mID <> 0)
			End If
		End Function

    ''' <summary>
    ''' Only -1 is rejected as having no key. Returns True when the DELETE removes at least one row.
    ''' </summary>
    Public Function Slet() As Boolean 

        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete Kode_Enhed, as it doesn't have a primary key")
        Else
            Dim nRowsAffected As Int64 = SolBase.GetInstance.ExecuteQuery("DELETE FROM Kode_Enhed WHERE ID = " & mID, Nothing)
            Return (nRowsAffected <> 0)
        End If

    End Function

#End Region

#Region "Funktioner"
	''' <summary>
	''' Uses reflection to list every instance field, private ones included, for example "Kode_Enhed
	''' [mID = 5, mkode = A1, ...]". GetFields does not promise any particular field order.
	''' </summary>
	Public Overrides Function ToString() As String
	Dim sString As New System.Text.StringBuilder
	Dim nType As Type = Me.GetType
	sString.Append(nType.Name)
	sString.Append(" [")
	Dim fields() As System.Reflection.FieldInfo = nType.GetFields( _
		 Reflection.BindingFlags.Instance Or _
		 Reflection.BindingFlags.Public Or _
		 Reflection.BindingFlags.NonPublic)
	
	For nCount As Integer = 0 To fields.Length - 1
	    If nCount > 0 Then sString.Append(", ")
	    sString.Append(fields(nCount).Name)
	    sString.Append(" = ")
	    sString.Append(fields(nCount).GetValue(Me))
	Next
	sString.Append("]")
	Return sString.ToString
	End Function
	
	''' <summary>
	''' Turns a value into SQL literal text by matching its lower-cased runtime type name. Numbers
	''' are written with ToString, strings are quoted with apostrophes doubled, Booleans become 1 or
	''' 0, and dates become a CONVERT expression. A Nothing value gives NULL, and any other type is
	''' written unquoted with ToString.
	''' </summary>
	Private Function sqlVal(ByVal vValue As Object) As String
		If vValue Is Nothing  Then
			Return "NULL"
		ElseIf LCase(vValue.GetType().ToString) = "system.integer" Then
			Return vValue.ToString
		ElseIf LCase(vValue.GetType().ToString) = "system.long" Then
			Return vValue.ToString
		ElseIf LCase(vValue.GetType().ToString) = "system.int16" Then
			Return vValue.ToString
		ElseIf LCase(vValue.GetType().ToString) = "system.int32" Then
			Return vValue.ToString
		ElseIf LCase(vValue.GetType().ToString) = "system.int64" Then
			Return vValue.ToString
		ElseIf LCase(vValue.GetType().ToString) = "system.single" Then
			Return vValue.ToString
		ElseIf LCase(vValue.GetType().ToString) = "system.string" Then
			Return "'" & Replace(vValue.ToString, "'", "''") & "'"
		ElseIf LCase(vValue.GetType().ToString) = "system.boolean" Then 
			Return IIf(vValue, "1", "0")
		ElseIf LCase(vValue.GetType().ToString) = "system.datetime" Then

        Dim nMsPadding As String = ""
        Dim nYear As String = vValue.Year.ToString()
        Dim nMonth As String = vValue.Month.ToString()
        Dim nDay As String = vValue.Day.ToString()
        Dim nMilliseconds As String = vValue.Millisecond.ToString()
        Dim nLongTimeString As String = CType(vValue, Date).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

        ' Month and day are padded to two digits; for example, month 3 becomes "03".
        nMonth = IIf(nMonth.Length < 2, "0" & nMonth, nMonth)
        nDay = IIf(nDay.Length < 2, "0" & nDay, nDay)

        ' Milliseconds are padded to three digits: 7 becomes "007", 45 becomes "045", and 123
        ' stays as it is.
        Select Case nMilliseconds.Length
            Case 0 : nMsPadding = "000"
            Case 1 : nMsPadding = "00"
            Case 2 : nMsPadding = "0"
            Case Else : nMsPadding = ""
        End Select
        nMsPadding = nMsPadding & nMilliseconds

        Dim ndateString As String = nYear & "-" & nMonth & "-" & nDay
        Dim ntimeString As String

        ' Falls back to midnight if the invariant "HH:mm:ss" text is not eight characters long.
        If nLongTimeString.Length <> 8 Then
            ntimeString = "00:00:00.000"
        Else
            ntimeString = nLongTimeString & "." & nMsPadding
        End If

        ' Produces CONVERT(DATETIME, 'yyyy-MM-dd HH:mm:ss.fff', 120). Milliseconds are included so
        ' the stamp comparison in Gem can match the stored value.
        Return "CONVERT(DATETIME, '" & ndateString & " " & ntimeString & "', 120)"
        Else
            Return vValue.ToString
        End If
	
	End Function
	''' <summary>
	''' Needed because the stamp is set by the server's getdate(), so the object only learns it by
	''' reading it back for mID.
	''' </summary>
	Private Sub SetLastUpdateAfterInsertUpdate()
		Dim sKommando As String = "Select UpdateTimeStamp FROM Kode_Enhed WHERE ID = " & mID
		mUpdateTimeStamp = SolBase.GetInstance.ExecuteScalar(sKommando, Nothing)
	End Sub
#End Region

#Region "Hent/Opret  Collections"
	''' <summary>
	''' pWhere is placed verbatim after WHERE and must be a valid SQL condition; the default "1 = 1"
	''' returns every row.
	''' </summary>
	Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1") As ArrayList
		
		Dim nDataSet As New DataSet
		SolBase.GetInstance.FillDataSet("SELECT ID,kode,enhed,CreateDate,UpdateTimeStamp FROM Kode_Enhed WHERE " & pWhere, nDataSet, "Kode_Enhed", True)
		Dim nArrayList As New ArrayList
		nArrayList = GetByDs(nDataSet, "Kode_Enhed")
		Return nArrayList
			
	End Function
	
	''' <summary>
	''' Looks the table up by the fixed name "Kode_Enhed", the name HentAlle fills, and reads
	''' columns by position in the same order as the SELECT. Fields are set through the public
	''' properties.
	''' </summary>
	Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal Kode_Enhed As String) As ArrayList
		Dim nArrayList As New ArrayList
		Dim nTable As DataTable = dataset.Tables("Kode_Enhed")
		
		For nCount As Integer = 0 To nTable.Rows.Count - 1
			
			
			Dim nEntity As New Kode_Enhed
			nEntity.ID = IIf(IsDBNull(nTable.Rows(nCount)(0)), Nothing, nTable.Rows(nCount)(0))
			nEntity.kode = IIf(IsDBNull(nTable.Rows(nCount)(1)), Nothing, nTable.Rows(nCount)(1))
			nEntity.enhed = IIf(IsDBNull(nTable.Rows(nCount)(2)), Nothing, nTable.Rows(nCount)(2))
			nEntity.CreateDate = IIf(IsDBNull(nTable.Rows(nCount)(3)), Nothing, nTable.Rows(nCount)(3))
			nEntity.UpdateTimeStamp = IIf(IsDBNull(nTable.Rows(nCount)(4)), Nothing, nTable.Rows(nCount)(4))
			nArrayList.Add(nEntity)
			
		Next
		
		nTable = Nothing
		Return nArrayList
			
	End Function
	
	Public Enum Variable 
		ID
		kode
		enhed
		CreateDate
		UpdateTimeStamp
	End Enum
	
	''' <summary>
	''' Maps an enum member to its column name; a value outside the enum returns an empty string.
	''' </summary>
	Private Shared Function getVariableName(ByVal vVariable As Variable) As String
		Select Case vVariable
			Case Kode_Enhed.Variable.ID
                Return "ID"
			Case Kode_Enhed.Variable.kode
                Return "kode"
			Case Kode_Enhed.Variable.enhed
                Return "enhed"
			Case Kode_Enhed.Variable.CreateDate
                Return "CreateDate"
			Case Kode_Enhed.Variable.UpdateTimeStamp
                Return "UpdateTimeStamp"
            Case Else
                Return ""

        End Select
	End Function
	
#End Region

#Region "Hent unikke value collections"
	''' <summary>
	''' Returns the distinct values of one column, sorted by the database before each is converted
	''' to text, with NULL given as "". For example, enhed values kg, stk, kg give kg, stk.
	''' </summary>
	Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
		
        Dim list As ArrayList = New ArrayList
        Dim nDataSet As DataSet = New DataSet

        ' Get current values from database
        Dim sKommando As String
        Dim nVarName As String = getVariableName(vVariable)
        sKommando = "SELECT DISTINCT " & nVarName.ToString & " FROM Kode_Enhed "
        sKommando = sKommando & " ORDER BY " & nVarName.ToString
        SolBase.GetInstance.FillDataSet(sKommando, nDataSet, "Kode_Enhed", True)

        Dim nTable As DataTable = nDataSet.Tables("Kode_Enhed")
        For nCount As Integer = 0 To nTable.Rows.Count - 1
            list.Add(IIf(IsDBNull(nTable.Rows(nCount)(0)), "", nTable.Rows(nCount)(0).ToString))
        Next
        nTable = Nothing
		Return list
			
	End Function
#End Region

End Class
