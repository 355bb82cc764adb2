' Maps rows of the VIEWBrugerMenuPunktAdgang table to objects and back, and sends every statement
' through the shared SolBase instance. HentFraId loads one row through a data reader into GetByDr.
' HentAlle and the catalog/user/menu lookup fill a DataSet and convert it with GetByDs. Gem
' chooses INSERT or UPDATE from the ID, builds the SQL text by inlining each value through sqlVal,
' and after a successful write re-reads the UpdateTimeStamp set by the server, which the next
' UPDATE needs for its concurrency check. GetUniqueValues lists the distinct values of a column
' chosen through the Variable enum.
Imports Sydalor.Util.Data
Imports System.Data.SqlClient

Public Class VIEWBrugerMenuPunktAdgang
	''' <summary>
	''' Starts at 0, which Gem treats like -1 as "not yet stored", so a new object is inserted on
	''' its first save.
	''' </summary>
	Private mID As System.Int64 = 0
	Private mINITIALCATALOG As System.String = Nothing
	Private mBruger_ID As System.Int64 = 0
	Private mMenuPunkt_ID As System.Int64 = 0
	Private mMenuTekst As System.String = Nothing
	Private mMenu_ID As System.Int64 = 0
	Private mMenu As System.String = Nothing
	''' <summary>
	''' Nothing on a DateTime field is DateTime.MinValue, not a null; the same holds wherever a
	''' DateTime column is DBNull on load.
	''' </summary>
	Private mCreateDate As System.DateTime = Nothing
	Private mUpdateTimeStamp As System.DateTime = Nothing

	Public Property ID() As System.Int64
		Get
			Return mID
		End Get
		Set(ByVal Value As System.Int64)
			mID = Value
		End Set
	End Property
	Public Property INITIALCATALOG() As System.String
		Get
			Return mINITIALCATALOG
		End Get
		Set(ByVal Value As System.String)
			mINITIALCATALOG = Value
		End Set
	End Property
	Public Property Bruger_ID() As System.Int64
		Get
			Return mBruger_ID
		End Get
		Set(ByVal Value As System.Int64)
			mBruger_ID = Value
		End Set
	End Property
	Public Property MenuPunkt_ID() As System.Int64
		Get
			Return mMenuPunkt_ID
		End Get
		Set(ByVal Value As System.Int64)
			mMenuPunkt_ID = Value
		End Set
	End Property
	Public Property MenuTekst() As System.String
		Get
			Return mMenuTekst
		End Get
		Set(ByVal Value As System.String)
			mMenuTekst = Value
		End Set
	End Property
	Public Property Menu_ID() As System.Int64
		Get
			Return mMenu_ID
		End Get
		Set(ByVal Value As System.Int64)
			mMenu_ID = Value
		End Set
	End Property
	Public Property Menu() As System.String
		Get
			Return mMenu
		End Get
		Set(ByVal Value As System.String)
			mMenu = Value
		End Set
	End Property
	Public Property CreateDate() As System.DateTime
		Get
			Return mCreateDate
		End Get
		Set(ByVal Value As System.DateTime)
			mCreateDate = Value
		End Set
	End Property
	Public Property UpdateTimeStamp() As System.DateTime
		Get
			Return mUpdateTimeStamp
		End Get
		Set(ByVal Value As System.DateTime)
			mUpdateTimeStamp = Value
		End Set
	End Property

	''' <summary>
	''' Public constructor for new rows: the ID stays 0, so the first Gem inserts the row and then
	''' takes the identity from the database.
	''' </summary>
	Public Sub New(ByVal pINITIALCATALOG As System.String, ByVal pBruger_ID As System.Int64, ByVal pMenuPunkt_ID As System.Int64, ByVal pMenuTekst As System.String, ByVal pMenu_ID As System.Int64, ByVal pMenu As System.String, ByVal pCreateDate As System.DateTime, ByVal pUpdateTimeStamp As System.DateTime)
		mINITIALCATALOG = pINITIALCATALOG
		mBruger_ID = pBruger_ID
		mMenuPunkt_ID = pMenuPunkt_ID
		mMenuTekst = pMenuTekst
		mMenu_ID = pMenu_ID
		mMenu = pMenu
		mCreateDate = pCreateDate
		mUpdateTimeStamp = pUpdateTimeStamp
	End Sub

	''' <summary>
	''' Used by GetByDr and GetByDs, which then set each field themselves.
	''' </summary>
	Private Sub New()
	End Sub
 	Private Sub New(ByVal pID As System.Int64, ByVal pINITIALCATALOG As System.String, ByVal pBruger_ID As System.Int64, ByVal pMenuPunkt_ID As System.Int64, ByVal pMenuTekst As System.String, ByVal pMenu_ID As System.Int64, ByVal pMenu As System.String, ByVal pCreateDate As System.DateTime, ByVal pUpdateTimeStamp As System.DateTime)
		mID = pID
		mINITIALCATALOG = pINITIALCATALOG
		mBruger_ID = pBruger_ID
		mMenuPunkt_ID = pMenuPunkt_ID
		mMenuTekst = pMenuTekst
		mMenu_ID = pMenu_ID
		mMenu = pMenu
		mCreateDate = pCreateDate
		mUpdateTimeStamp = pUpdateTimeStamp
	End Sub
	Public Shared Function HentFraId(ByVal pId As System.Int64) As VIEWBrugerMenuPunktAdgang
		Dim oReturnVar As VIEWBrugerMenuPunktAdgang
		Dim theReturnVar As VIEWBrugerMenuPunktAdgang
		Dim dr As System.Data.IDataReader
		' The ID is concatenated into the WHERE clause as a number; only the first returned row is
		' used.
		dr = SolBase.GetInstance.OpenDataAdapter("SELECT ID,INITIALCATALOG,Bruger_ID,MenuPunkt_ID,MenuTekst,Menu_ID,Menu,CreateDate,UpdateTimeStamp FROM VIEWBrugerMenuPunktAdgang WHERE ID = " & pId ).SelectCommand.ExecuteReader()
		' Returns Nothing when no row has this ID; the reader is closed on both the found and the
		' not-found path.
		If dr.Read Then
			oReturnVar = New VIEWBrugerMenuPunktAdgang()
			theReturnVar = GetByDr(dr)
			dr.Close()
			Return theReturnVar
		End If
		dr.Close()
		Return Nothing
	End Function

	Private Shared Function GetByDr(ByVal dr As IDataReader) As VIEWBrugerMenuPunktAdgang
		Dim oReturnVar As New VIEWBrugerMenuPunktAdgang()
		' Columns are read by position, so this order must match the SELECT list in HentFraId. A
		' DBNull becomes Nothing, which gives 0 for the Int64 fields, Nothing for strings and
		' DateTime.MinValue for the dates; IIf evaluates both branches before choosing.
		oReturnVar.mID = IIf(IsDBNull(dr.GetValue(0)),Nothing,dr.GetValue(0))
		oReturnVar.mINITIALCATALOG = IIf(IsDBNull(dr.GetValue(1)),Nothing,dr.GetValue(1))
		oReturnVar.mBruger_ID = IIf(IsDBNull(dr.GetValue(2)),Nothing,dr.GetValue(2))
		oReturnVar.mMenuPunkt_ID = IIf(IsDBNull(dr.GetValue(3)),Nothing,dr.GetValue(3))
		oReturnVar.mMenuTekst = IIf(IsDBNull(dr.GetValue(4)),Nothing,dr.GetValue(4))
		oReturnVar.mMenu_ID = IIf(IsDBNull(dr.GetValue(5)),Nothing,dr.GetValue(5))
		oReturnVar.mMenu = IIf(IsDBNull(dr.GetValue(6)),Nothing,dr.GetValue(6))
		oReturnVar.mCreateDate = IIf(IsDBNull(dr.GetValue(7)),Nothing,dr.GetValue(7))
		oReturnVar.mUpdateTimeStamp = IIf(IsDBNull(dr.GetValue(8)),Nothing,dr.GetValue(8))

		Return oReturnVar
	End Function

	Public Function Gem() As Boolean
		' -1 Benyttes til insert
		Dim strSQL As String
		' Nothing compared with an Int64 is 0, so both -1 and 0 lead to the INSERT branch and any
		' other ID leads to an UPDATE.
		If (mID <> -1) And (mID <> Nothing) Then
			' Update
			strSQL = "UPDATE VIEWBrugerMenuPunktAdgang SET INITIALCATALOG = " & sqlVal(mINITIALCATALOG) & ", Bruger_ID =" & sqlVal(mBruger_ID) & ", MenuPunkt_ID =" & sqlVal(mMenuPunkt_ID) & ", MenuTekst =" & sqlVal(mMenuTekst) & ", Menu_ID =" & sqlVal(mMenu_ID) & ", Menu =" & sqlVal(mMenu) & ", UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)
			' The WHERE clause also matches the UpdateTimeStamp that was last loaded or saved. If
			' another writer has changed the row since then, no row is affected and returValue is
			' 0. The server sets the new timestamp with getdate().
			Dim returValue As System.Int64 = SolBase.GetInstance.ExecuteQuery(strSQL, Nothing)
			' A result of 0 leaves the local timestamp as it was, and Gem returns False.
			If returValue <> Nothing Then
				SetLastUpdateAfterInsertUpdate()
			End If
			Return returValue <> Nothing

		Else
			' Insert
			strSQL = "INSERT INTO VIEWBrugerMenuPunktAdgang (INITIALCATALOG, Bruger_ID, MenuPunkt_ID, MenuTekst, Menu_ID, Menu, UpdateTimeStamp) VALUES (" & sqlVal(mINITIALCATALOG) & ", " & sqlVal(mBruger_ID) & ", " & sqlVal(mMenuPunkt_ID) & ", " & sqlVal(mMenuTekst) & ", " & sqlVal(mMenu_ID) & ", " & sqlVal(mMenu) & ", CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"

			' The batch ends with SELECT @@IDENTITY, so ExecuteScalar yields the new row's
			' identity, which becomes this object's ID; the INSERT does not write CreateDate.
			mID = SolBase.GetInstance.ExecuteScalar(strSQL, Nothing)
			If mID <> Nothing Then
				SetLastUpdateAfterInsertUpdate()
			End If
			Return (mID <> Nothing)

		End If
 	End Function

	Public Function Slet() As Boolean
		' Only -1 is rejected here; an ID of 0 is sent as WHERE ID = 0. The result is True when
		' the database reports a nonzero number of affected rows.
		If mID = -1 Then
			Throw New InvalidOperationException("Unable to delete VIEWBrugerMenuPunktAdgang, as it doesn't have a primary key")
		End If
		Dim strSQL As String = "DELETE FROM VIEWBrugerMenuPunktAdgang WHERE ID = " & mID
		Return SolBase.GetInstance.ExecuteQuery(strSQL, Nothing) <> 0
	End Function

	Public Overrides Function ToString() As String
		Dim sResult As New System.Text.StringBuilder
		sResult.Append(Me.GetType.Name)
		sResult.Append(" [")
		' Reflection also picks up the private m-fields, giving output such as
		' "VIEWBrugerMenuPunktAdgang [mID = 5, mINITIALCATALOG = ..., ...]".
		Dim aFields() As System.Reflection.FieldInfo = Me.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
		Dim iCount As Int32
		For iCount = 0 To aFields.Length - 1
			If iCount > 0 Then
				sResult.Append(", ")
			End If
			sResult.Append(aFields(iCount).Name)
			sResult.Append(" = ")
			sResult.Append(aFields(iCount).GetValue(Me))
		Next
		sResult.Append("]")
		Return sResult.ToString
	End Function


	''' <summary>
	''' Turns a value into the SQL literal text that Gem inlines into its statements. Nothing
	''' becomes NULL. The branch is chosen by the lower-cased runtime type name, so a boxed Int64
	''' field matches "system.int64" and is written as plain digits.
	''' </summary>
	Private Function sqlVal(ByVal vValue As Object) As String
		If vValue Is Nothing Then
			Return "NULL"
		End If

		Select Case LCase(vValue.GetType.ToString)
			Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
				Return vValue.ToString
			Case "system.string"
				' Apostrophes are doubled and the text is quoted, so it's becomes 'it''s'.
				Return "'" & Replace(vValue.ToString, "'", "''") & "'"
			Case "system.boolean"
				' True is written as 1 and False as 0.
				Return IIf(vValue, "1", "0")
			Case "system.datetime"
				Dim vMilli As String = ""
				Dim vStrDato As String
				Dim vStrTid As String

				Dim vTime As String = CType(vValue, Date).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

				' Month and day are padded to two digits, so month 3 becomes "03"; the year is
				' written unpadded.
				Dim vMonth As String = IIf(CType(vValue, Date).Month.ToString.Length < 2, "0" & CType(vValue, Date).Month.ToString, CType(vValue, Date).Month.ToString)
				Dim vDay As String = IIf(CType(vValue, Date).Day.ToString.Length < 2, "0" & CType(vValue, Date).Day.ToString, CType(vValue, Date).Day.ToString)

				' Pads the milliseconds to three digits: 7 becomes "007", 45 becomes "045" and 123
				' stays as it is.
				Select Case CType(vValue, Date).Millisecond.ToString.Length
					Case 0
						vMilli = "000"
					Case 1
						vMilli = "00"
					Case 2
						vMilli = "0"
					Case Else
						vMilli = ""
				End Select
				vMilli &= CType(vValue, Date).Millisecond.ToString

				vStrDato = CType(vValue, Date).Year.ToString & "-" & vMonth & "-" & vDay
				' The time is formatted as exactly 8 characters in 24-hour form, such as
				' "14:05:09". Any other length falls back to midnight.
				If vTime.Length <> 8 Then
					vStrTid = "00:00:00.000"
				Else
					vStrTid = vTime & "." & vMilli
				End If

				' The assembled text has the form year-month-day
				' hours:minutes:seconds.milliseconds and is converted on the server with style
				' 120.
				Return "CONVERT(DATETIME, '" & vStrDato & " " & vStrTid & "', 120)"


			Case Else
				' Any other type, such as Double or Decimal, falls back to its ToString text.
				Return vValue.ToString
		End Select
	End Function


	''' <summary>
	''' Reads back the timestamp the server just set, so the object holds the exact value that the
	''' next UPDATE's WHERE clause compares against.
	''' </summary>
	Private Sub SetLastUpdateAfterInsertUpdate()
		Dim strSQL As String = "Select UpdateTimeStamp FROM VIEWBrugerMenuPunktAdgang WHERE ID = " & mID
		mUpdateTimeStamp = SolBase.GetInstance.ExecuteScalar(strSQL, Nothing)
	End Sub


	Public Shared Function HentAlle() As ArrayList
		Dim ds As New System.Data.DataSet
		' Fills the DataSet table named VIEWBrugerMenuPunktAdgang, which is the name GetByDs looks
		' up.
		SolBase.GetInstance.FillDataSet("SELECT ID,INITIALCATALOG,Bruger_ID,MenuPunkt_ID,MenuTekst,Menu_ID,Menu,CreateDate,UpdateTimeStamp FROM VIEWBrugerMenuPunktAdgang", ds, "VIEWBrugerMenuPunktAdgang", True)

		Dim theReturnVar As New ArrayList
		Return GetByDs(ds, "VIEWBrugerMenuPunktAdgang")
	End Function

		''' <summary>
		''' Converts each row of the DataSet table named VIEWBrugerMenuPunktAdgang into an object,
		''' so the caller must fill a table under exactly that name. Columns are read by position 0
		''' to 8, in the same order as the SELECT lists. DBNull gives 0 for ID columns, Nothing for
		''' text and DateTime.MinValue for dates. An empty table yields an empty list.
		''' </summary>
		Private Shared Function GetByDs(ByVal dataset As System.Data.DataSet, ByVal VIEWBrugerMenuPunktAdgang As String) As ArrayList
		Dim theReturnVar As New ArrayList
		Dim oTable As System.Data.DataTable = dataset.Tables("VIEWBrugerMenuPunktAdgang")
		Dim iRowCount As Int32
		For iRowCount = 0 To oTable.Rows.Count - 1
			Dim oReturnVar As New VIEWBrugerMenuPunktAdgang
			If IsDBNull(oTable.Rows(iRowCount).Item(0)) Then
				oReturnVar.ID = Nothing
			Else
				oReturnVar.ID = CLng(oTable.Rows(iRowCount).Item(0))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(1)) Then
				oReturnVar.INITIALCATALOG = Nothing
			Else
				oReturnVar.INITIALCATALOG = CStr(oTable.Rows(iRowCount).Item(1))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(2)) Then
				oReturnVar.Bruger_ID = Nothing
			Else
				oReturnVar.Bruger_ID = CLng(oTable.Rows(iRowCount).Item(2))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(3)) Then
				oReturnVar.MenuPunkt_ID = Nothing
			Else
				oReturnVar.MenuPunkt_ID = CLng(oTable.Rows(iRowCount).Item(3))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(4)) Then
				oReturnVar.MenuTekst = Nothing
			Else
				oReturnVar.MenuTekst = CStr(oTable.Rows(iRowCount).Item(4))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(5)) Then
				oReturnVar.Menu_ID = Nothing
			Else
				oReturnVar.Menu_ID = CLng(oTable.Rows(iRowCount).Item(5))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(6)) Then
				oReturnVar.Menu = Nothing
			Else
				oReturnVar.Menu = CStr(oTable.Rows(iRowCount).Item(6))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(7)) Then
				oReturnVar.CreateDate = Nothing
			Else
				oReturnVar.CreateDate = CDate(oTable.Rows(iRowCount).Item(7))
			End If
			If IsDBNull(oTable.Rows(iRowCount).Item(8)) Then
				oReturnVar.UpdateTimeStamp = Nothing
			Else
				oReturnVar.UpdateTimeStamp = CDate(oTable.Rows(iRowCount).Item(8))
			End If
			theReturnVar.Add(oReturnVar)
 		Next
		oTable = Nothing
		Return theReturnVar
	End Function

	''' <summary>
	''' Names the columns that GetUniqueValues may list; getVariableName maps each member to its
	''' column name.
	''' </summary>
	Public Enum Variable
		ID
		INITIALCATALOG
		Bruger_ID
		MenuPunkt_ID
		MenuTekst
		Menu_ID
		Menu
		CreateDate
		UpdateTimeStamp
	End Enum

	Private Shared Function getVariableName(ByVal vVariable As Variable) As String
		Select Case vVariable
			Case Variable.ID
				Return "ID"
			Case Variable.INITIALCATALOG
				Return "INITIALCATALOG"
			Case Variable.Bruger_ID
				Return "Bruger_ID"
			Case Variable.MenuPunkt_ID
				Return "MenuPunkt_ID"
			Case Variable.MenuTekst
				Return "MenuTekst"
			Case Variable.Menu_ID
				Return "Menu_ID"
			Case Variable.Menu
				Return "Menu"
			Case Variable.CreateDate
				Return "CreateDate"
			Case Variable.UpdateTimeStamp
				Return "UpdateTimeStamp"
			' A value outside the defined members yields an empty name.
			Case Else
				Return ""
		End Select
	End Function

	Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
		Dim theReturnVar As New ArrayList
		Dim ds As New System.Data.DataSet
		Dim vValgtVaerdi As String
		Dim iRowCount As Int32
		vValgtVaerdi = getVariableName(vVariable)

		' The column name comes from getVariableName, not from free text. Sorting happens in SQL
		' on the column's own type, so numbers are ordered numerically even though they are
		' returned as strings.
		Dim StrSQL As String = "SELECT DISTINCT " & vValgtVaerdi.ToString & " FROM VIEWBrugerMenuPunktAdgang "
		StrSQL &= " ORDER BY " & vValgtVaerdi.ToString

		SolBase.GetInstance.FillDataSet(StrSQL, ds, "VIEWBrugerMenuPunktAdgang", True)
		Dim oTable As System.Data.DataTable = ds.Tables("VIEWBrugerMenuPunktAdgang")
		For iRowCount = 0 To oTable.Rows.Count - 1
			' DBNull is returned as an empty string, so a NULL value appears in the list as "".
			theReturnVar.Add(IIf(IsDBNull(oTable.Rows(iRowCount).Item(0)), "", oTable.Rows(iRowCount).Item(0).ToString))
		Next
		oTable = Nothing

		Return theReturnVar
	End Function

	Public Shared Function HentFra_INITIALCATALOG_BrugerID_MenuID(ByVal pINITIALCATALOG As System.String, ByVal pBruger_ID As System.Int64, ByVal pMenu_ID As System.Int64) As ArrayList
		Dim ds As New System.Data.DataSet
		' The catalog is quoted with its apostrophes doubled, as sqlVal does for strings, while
		' both IDs are inlined as numbers; an empty list is returned when nothing matches.
		SolBase.GetInstance.FillDataSet("SELECT ID,INITIALCATALOG,Bruger_ID,MenuPunkt_ID,MenuTekst,Menu_ID,Menu,CreateDate,UpdateTimeStamp FROM VIEWBrugerMenuPunktAdgang WHERE INITIALCATALOG = " &"'" & Replace(pINITIALCATALOG, "'", "''") & "'" & " AND Bruger_ID = " & pBruger_ID & " AND Menu_ID = " & pMenu_ID, ds, "VIEWBrugerMenuPunktAdgang", True)

		Dim theReturnVar As New ArrayList
		Return GetByDs(ds, "VIEWBrugerMenuPunktAdgang")
	End Function
End Class
