''' <summary>
''' Maps rows of the Devices_Skilte table to objects and back, building SQL text by concatenation
''' and running it through the shared SolBase instance. HentFraId and HentAlle read rows through
''' GetByDr or GetByDs into objects with their stored ID. The public constructor leaves ID at 0, so
''' the first Gem inserts and keeps the new identity, while later Gem calls update. Updates match on
''' both ID and the last-read UpdateTimeStamp, and each successful write re-reads that timestamp, so
''' the object stays ready for its next save. GetUniqueValues lists the distinct values of one
''' column chosen through the Variable enum.
''' </summary>
Public Class Devices_Skilte
    ''' <summary>
    ''' An ID of 0 or -1 marks a row that is not stored yet, and Gem inserts in that case.
    ''' </summary>
    Private mID As Long  = 0
	Private mDevice_ID As Long  = 0
	Private mDevice_ID_Owner As Long  = 0
	Private mSkilt As Long  = 0
	Private mStatus As Long  = 0
	''' <summary>
	''' Filled only when a row is read; neither Gem statement writes CreateDate.
	''' </summary>
	Private mCreateDate As Date  = Nothing
	''' <summary>
	''' Holds the row's UpdateTimeStamp as last read or saved. Gem's UPDATE matches on it, so it
	''' must equal the database value for the update to reach the row.
	''' </summary>
	Private mUpdateTimeStamp As Date  = Nothing

    Public Property ID() As Long 
    	Get
    		ID = mID
    	End Get
    	Set 
    		mID = value 
    	End Set
    End Property

    Public Property Device_ID() As Long 
    	Get
    		Device_ID = mDevice_ID
    	End Get
    	Set 
    		mDevice_ID = value 
    	End Set
    End Property

    Public Property Device_ID_Owner() As Long 
    	Get
    		Device_ID_Owner = mDevice_ID_Owner
    	End Get
    	Set 
    		mDevice_ID_Owner = value 
    	End Set
    End Property

    Public Property Skilt() As Long 
    	Get
    		Skilt = mSkilt
    	End Get
    	Set 
    		mSkilt = value 
    	End Set
    End Property

    Public Property Status() As Long 
    	Get
    		Status = mStatus
    	End Get
    	Set 
    		mStatus = value 
    	End Set
    End Property

    Public Property CreateDate() As Date 
    	Get
    		CreateDate = mCreateDate
    	End Get
    	Set 
    		mCreateDate = value 
    	End Set
    End Property

    Public Property UpdateTimeStamp() As Date 
    	Get
    		UpdateTimeStamp = mUpdateTimeStamp
    	End Get
    	Set 
    		mUpdateTimeStamp = value 
    	End Set
    End Property

    ''' <summary>
    ''' Builds an unsaved object. ID stays 0, so Gem takes the INSERT branch, and both dates keep
    ''' the default Date until the row is read or saved.
    ''' </summary>
    Public Sub New( _
    		ByVal pDevice_ID As Long, _
    		ByVal pDevice_ID_Owner As Long, _
    		ByVal pSkilt As Long, _
    		ByVal pStatus As Long _
    	)
		mDevice_ID = pDevice_ID
		mDevice_ID_Owner = pDevice_ID_Owner
		mSkilt = pSkilt
		mStatus = pStatus
    End Sub

    ''' <summary>
    ''' Used by the readers, which fill the fields directly after construction.
    ''' </summary>
    Private Sub New()
    End Sub

    Private Sub New( _
			ByVal pID As Long, _
    		ByVal pDevice_ID As Long, _
    		ByVal pDevice_ID_Owner As Long, _
    		ByVal pSkilt As Long, _
    		ByVal pStatus As Long _
    	)
    	mID = pID
		mDevice_ID = pDevice_ID
		mDevice_ID_Owner = pDevice_ID_Owner
		mSkilt = pSkilt
		mStatus = pStatus
    End Sub

    ''' <summary>
    ''' Looks up one row by primary key and returns Nothing when no row matches. Only the first row
    ''' read is used, and the reader is closed on both paths.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As Devices_Skilte
		Dim dr As System.Data.IDataReader
        dr = Sydalor.Util.Data.SolBase.GetInstance.OpenDataAdapter("SELECT ID,Device_ID,Device_ID_Owner,Skilt,Status,CreateDate,UpdateTimeStamp FROM Devices_Skilte WHERE ID = " & pId).SelectCommand.ExecuteReader

        If Not dr.Read Then
            dr.Close()
            Return Nothing
        End If

        Dim ret As New Devices_Skilte
        ret = GetByDr(dr)

        dr.Close()
        Return ret
    End Function

    ''' <summary>
    ''' Reads the current row by column position, in the order of HentFraId's SELECT list. A DBNull
    ''' becomes Nothing, which converts to 0 for the Long fields and to the default Date for the two
    ''' dates.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As System.Data.IDataReader) As Devices_Skilte
		Dim ret As New Devices_Skilte
		ret.mID = CType(IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0)), Long ) 
        ret.mDevice_ID = CType(IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1)), Long ) 
        ret.mDevice_ID_Owner = CType(IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2)), Long ) 
        ret.mSkilt = CType(IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3)), Long ) 
        ret.mStatus = CType(IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4)), Long ) 
        ret.mCreateDate = CType(IIf(IsDBNull(dr.GetValue(5)), Nothing, dr.GetValue(5)), Date ) 
        ret.mUpdateTimeStamp = CType(IIf(IsDBNull(dr.GetValue(6)), Nothing, dr.GetValue(6)), Date ) 

        Return ret
    End Function
    
    ''' <summary>
    ''' Saves the object and returns True when the database reports a changed row or a nonzero new
    ''' ID.
    ''' </summary>
    Public Function Gem() As Boolean
        Dim strSQL As String

        ' IDs of 0 or -1 mean the row is not stored yet; any other value is updated in place.
        If (mID <> - 1) And mID <> 0 Then
            strSQL = "UPDATE Devices_Skilte SET "
			
            strSQL &= "Device_ID = "& sqlVal(mDevice_ID) &", "
            strSQL &= "Device_ID_Owner ="& sqlVal(mDevice_ID_Owner) &", "
            strSQL &= "Skilt ="& sqlVal(mSkilt) &", "
            strSQL &= "Status ="& sqlVal(mStatus) &", "
			
            strSQL &= "UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) "
            ' Matching the stored timestamp makes the update hit no row, and Gem return False,
            ' when the row has changed since this object last read or saved it. The same statement
            ' sets a fresh server timestamp.
            strSQL &= "WHERE ID = " & mID & " AND UpdateTimeStamp = " & sqlVal(mUpdateTimeStamp)

            Dim tRowsAffected As Int64

            tRowsAffected = Sydalor.Util.Data.SolBase.GetInstance.ExecuteQuery(strSQL, Nothing)

            If tRowsAffected <> 0 Then
                ' Refreshes mUpdateTimeStamp to the new server value. Without this, the next Gem
                ' would still match the old timestamp and affect no rows.
                SetLastUpdateAfterInsertUpdate()
            End If

            Return (tRowsAffected <> 0)
        Else
            strSQL = "INSERT INTO Devices_Skilte (Device_ID, Device_ID_Owner, Skilt, Status, UpdateTimeStamp) VALUES "
            ' The batch returns the identity generated by the insert, which becomes mID. The
            ' timestamp comes from the server clock, not from this object.
            strSQL &= "(" & sqlVal(mDevice_ID) & ", " & sqlVal(mDevice_ID_Owner) & ", " & sqlVal(mSkilt) & ", " & sqlVal(mStatus) & ", " & "CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"

            mID = CType(Sydalor.Util.Data.SolBase.GetInstance.ExecuteScalar(strSQL, Nothing), Long )
 
            If mID <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If

            Return (mID <> 0)
        End If
    End Function

    Public Function Slet() As Boolean
        ' Only -1 is rejected here. The result is True when the DELETE reports at least one
        ' removed row.
        If (mID = - 1) Then
            Throw New InvalidOperationException("Unable to delete Devices_Skilte, as it doesn't have a primary key")
        End If

        Return (Sydalor.Util.Data.SolBase.GetInstance.ExecuteQuery("DELETE FROM Devices_Skilte WHERE ID = " & mID, Nothing) <> 0)
    End Function

    Public Overrides Function ToString() As String
        Dim ret As New System.Text.StringBuilder

        Dim tType As System.Type = Me.GetType()
        ret.Append(tType.Name)
        ret.Append(" [")
        ' Reflection lists every instance field, private ones included, so the text reads like
        ' "Devices_Skilte [mID = 5, mDevice_ID = 12, ...]" in the order reflection returns the
        ' fields.
        Dim tFields As System.Reflection.FieldInfo() = Me.GetType().GetFields(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Public)

        Dim i As Integer
        For i = 0 To tFields.Length - 1
            If i > 0 Then ret.Append(", ")
            ret.Append(tFields(i).Name)
            ret.Append(" = ")
            ret.Append(tFields(i).GetValue(Me))
        Next

        ret.Append("]")
        Return ret.ToString
    End Function

    ''' <summary>
    ''' Turns a value into SQL literal text by its runtime type name, and Nothing becomes NULL.
    ''' </summary>
    Private Function sqlVal(ByVal vValue As Object) As String
        Dim strValue As String

        If vValue Is Nothing Then
            strValue = "NULL"
        Else
            Select Case LCase(vValue.GetType.ToString)
                ' Long values arrive as System.Int64, so they are written bare; for example, 42
                ' becomes 42.
                Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
                    strValue = vValue.ToString
                Case "system.string"
                    ' Single quotes are doubled, so it's becomes 'it''s'.
                    strValue = "'" & vValue.ToString.Replace("'", "''") & "'"
                Case "system.boolean"
                    ' True is written as 1 and False as 0.
                    strValue = IIf(CBool(vValue), "1", "0")
                Case "system.datetime"
                    Dim strYear As String
                    Dim strMonth As String
                    Dim strDay As String
                    Dim strMilliSec As String
                    strYear = vValue.Year.ToString
                    strMonth = vValue.Month.ToString
                    strDay = vValue.Day.ToString
                    strMilliSec = vValue.Millisecond.ToString
                    Dim strTime As String = CDate(vValue).ToString("HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)
                    Dim strDate As String, strOK As String, strZero As String = ""
                    ' Month and day are padded to two digits, so 3 becomes 03.
                    strMonth = IIf(strMonth.Length < 2, "0" & strMonth, strMonth)
                    strDay = IIf(strDay.Length < 2, "0" & strDay, strDay)
                    ' Pads the milliseconds to three digits, so 7 becomes 007 and 45 becomes 045.
                    Select Case strMilliSec.Length
                        Case 0
                            strZero = "000"
                        Case 1
                            strZero = "00"
                        Case 2
                            strZero = "0"
                        Case Else
                            strZero = ""
                    End Select
                    strMilliSec = strZero & strMilliSec
                    strDate = strYear & "-" & strMonth & "-" & strDay
                    ' If the time text is not the expected 8 characters of HH:mm:ss, midnight with
                    ' zero milliseconds is written instead.
                    If strTime.Length <> 8 Then
                        strOK = "00:00:00.000"
                    Else
                        strOK = strTime & "." & strMilliSec
                    End If
                    ' Wraps the text in CONVERT with style 120, the yyyy-mm-dd hh:mi:ss form, with
                    ' the milliseconds appended after a dot.
                    strValue = "CONVERT(DATETIME, '" & strDate & " " & strOK & "', 120)"
                Case Else
                    strValue = vValue.ToString
            End Select
        End If

        Return strValue
    End Function
    
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim strSQL As String
        strSQL = "Select UpdateTimeStamp FROM Devices_Skilte WHERE ID = " & mID
        
        ' Reads back the server-set timestamp of the row just written, which is the value the next
        ' UPDATE must match.
        mUpdateTimeStamp = CType(Sydalor.Util.Data.SolBase.GetInstance.ExecuteScalar(strSQL, Nothing), Date )
    End Sub
    
    ''' <summary>
    ''' pWhere is placed after WHERE as raw SQL text, and the default 1 = 1 keeps every row. A pTop
    ''' of 0 adds no TOP clause; any other value limits the result to that many rows.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1", _
				    Optional ByVal pTop As Integer = 0 _
				    ) As System.Collections.ArrayList
		Dim lDataSet As New DataSet
        If pTop <> 0 Then
            Sydalor.Util.Data.SolBase.GetInstance.FillDataSet("SELECT TOP " & pTop & " ID,Device_ID,Device_ID_Owner,Skilt,Status,CreateDate,UpdateTimeStamp FROM Devices_Skilte WHERE " & pWhere, lDataSet, "Devices_Skilte", True)
        Else
            Sydalor.Util.Data.SolBase.GetInstance.FillDataSet("SELECT  ID,Device_ID,Device_ID_Owner,Skilt,Status,CreateDate,UpdateTimeStamp FROM Devices_Skilte WHERE " & pWhere, lDataSet, "Devices_Skilte", True)
        End If

        Dim ret As New System.Collections.ArrayList
        ret = GetByDs(lDataSet, "Devices_Skilte")

        Return ret
    End Function

    ''' <summary>
    ''' Builds one object per row of the table named Devices_Skilte, by column position. DBNull
    ''' becomes 0 for the Long properties and Nothing for the dates.
    ''' </summary>
    Private Shared Function GetByDs(ByVal dataset As System.Data.DataSet, _
									ByVal Devices_Skilte As String _
								   ) As System.Collections.ArrayList
        Dim ret As New System.Collections.ArrayList
        Dim i As Integer
		Dim dt As DataTable
        dt = dataset.Tables("Devices_Skilte")

        For i = 0 To dt.Rows.Count - 1
            Dim t_Devices_Skilte As New Devices_Skilte
            If IsDBNull(dt.Rows(i).Item(0)) Then
                t_Devices_Skilte.ID = 0
            Else
                t_Devices_Skilte.ID = CType( dt.Rows(i).Item(0), Long )
            End If
            If IsDBNull(dt.Rows(i).Item(1)) Then
                t_Devices_Skilte.Device_ID = 0
            Else
                t_Devices_Skilte.Device_ID = CType( dt.Rows(i).Item(1), Long )
            End If
            If IsDBNull(dt.Rows(i).Item(2)) Then
                t_Devices_Skilte.Device_ID_Owner = 0
            Else
                t_Devices_Skilte.Device_ID_Owner = CType( dt.Rows(i).Item(2), Long )
            End If
            If IsDBNull(dt.Rows(i).Item(3)) Then
                t_Devices_Skilte.Skilt = 0
            Else
                t_Devices_Skilte.Skilt = CType( dt.Rows(i).Item(3), Long )
            End If
            If IsDBNull(dt.Rows(i).Item(4)) Then
                t_Devices_Skilte.Status = 0
            Else
                t_Devices_Skilte.Status = CType( dt.Rows(i).Item(4), Long )
            End If
            If IsDBNull(dt.Rows(i).Item(5)) Then
                t_Devices_Skilte.CreateDate = Nothing
            Else
                t_Devices_Skilte.CreateDate = CType( dt.Rows(i).Item(5), Date )
            End If
            If IsDBNull(dt.Rows(i).Item(6)) Then
                t_Devices_Skilte.UpdateTimeStamp = Nothing
            Else
                t_Devices_Skilte.UpdateTimeStamp = CType( dt.Rows(i).Item(6), Date )
            End If
            ret.Add(t_Devices_Skilte)
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Each value equals the column's position in the SELECT lists above.
    ''' </summary>
    Public Enum Variable As Integer
		ID = 0
		Device_ID = 1
		Device_ID_Owner = 2
		Skilt = 3
		Status = 4
		CreateDate = 5
		UpdateTimeStamp = 6
    End Enum

    ''' <summary>
    ''' Maps a Variable to its column name; a value outside the enum gives an empty string.
    ''' </summary>
    Private Shared Function getVariableName(byVal vVariable As Variable) As String
        Dim ret As String = ""
        Select Case vVariable
            Case Variable.ID
                ret = "ID"
            Case Variable.Device_ID
                ret = "Device_ID"
            Case Variable.Device_ID_Owner
                ret = "Device_ID_Owner"
            Case Variable.Skilt
                ret = "Skilt"
            Case Variable.Status
                ret = "Status"
            Case Variable.CreateDate
                ret = "CreateDate"
            Case Variable.UpdateTimeStamp
                ret = "UpdateTimeStamp"
        End Select
        Return ret
    End Function
    
    ''' <summary>
    ''' Returns the distinct values of one column for rows matching pWhere, sorted by that column,
    ''' with each value converted to Long.
    ''' </summary>
    Public Shared Function GetUniqueValues( byVal vVariable as Variable, optional ByVal pWhere As String = "1 = 1" ) As List(Of Long )
		Dim ret As New List(Of Long )
		Dim dataset As New System.Data.DataSet
        Dim tColumn As String = getVariableName(vVariable)
        Dim strSQL As String = "SELECT DISTINCT " & tColumn.ToString & " FROM Devices_Skilte "
        strSQL &= "WHERE " & pWhere & " "
        strSQL &= "ORDER BY " & tColumn.ToString
        Sydalor.Util.Data.SolBase.GetInstance.FillDataSet(strSQL, dataset, "Devices_Skilte", True)
        Try
            Dim i As Integer
            With dataset.Tables("Devices_Skilte")
                For i = 0 To .Rows.Count - 1
                    ' If a value fails conversion to Long, the empty Catch absorbs the exception
                    ' and ends the loop, so the list holds only the values read before it.
                    ret.Add(CType(IIf(IsDBNull(.Rows(i).Item(0)), "", .Rows(i).Item(0).ToString), Long))
                Next
            End With
        Catch ex As Exception
        End Try
        Return ret
    End Function
End Class
