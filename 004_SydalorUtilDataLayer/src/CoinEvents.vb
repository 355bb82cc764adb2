Imports System.Text

''' <summary>
''' Read-only row from the CoinEvents table. The constructor is private, so instances only come from
''' GetByDr, which is reached through the shared Hent* query functions. Columns are read by ordinal
''' through the inherited Data helper.
''' </summary>
Public Class CoinEvents
    Inherits BasicData


    Public ReadOnly Property Device_ID() As Long
        Get
            Return mDevice_ID
        End Get
    End Property

    Public ReadOnly Property ClientTime() As Date
        Get
            Return mClientTime
        End Get
    End Property

    Public ReadOnly Property Amount() As Long
        Get
            Return mAmount
        End Get
    End Property

    ''' <summary>
    ''' Kept as stored. DeviceIDAndAmountGebyr.SelectCoin multiplies Amount by 100 for its Amount100
    ''' column, but passes gebyr100 through unchanged.
    ''' </summary>
    Public ReadOnly Property Gebyr100() As Long
        Get
            Return mGebyr100
        End Get
    End Property


    Public ReadOnly Property Starttid() As Date
        Get
            Return mStartTid
        End Get
    End Property

    Public ReadOnly Property Sluttid() As Date
        Get
            Return mSlutTid
        End Get
    End Property

    Public ReadOnly Property Regnumber() As String
        Get
            Return mRegNumber
        End Get
    End Property

    Public ReadOnly Property Ptid() As Long
        Get
            Return mPtid
        End Get
    End Property

    Public ReadOnly Property takstType() As String
        Get
            Return mtakstType
        End Get
    End Property
    Public ReadOnly Property rabatKode() As String
        Get
            Return mrabatKode
        End Get
    End Property
    Public ReadOnly Property rabatType() As String
        Get
            Return mrabatType
        End Get
    End Property

    ''' <summary>
    ''' Private so that rows can only be built from query results inside this class.
    ''' </summary>
    Private Sub New()
    End Sub


    ''' <summary>
    ''' The ordinals 0 to 10 follow the column order of Selectstr, not the property order: Ptid is
    ''' ordinal 4, ahead of startTid and slutTid. Any change to Selectstr must be mirrored here.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlClient.SqlDataReader) As CoinEvents
        Dim res As New CoinEvents
        res.mDevice_ID = Data(dr, 0)
        res.mClientTime = Data(dr, 1)
        res.mAmount = Data(dr, 2)
        res.mGebyr100 = Data(dr, 3)
        res.mPtid = Data(dr, 4)
        res.mStartTid = Data(dr, 5)
        res.mSlutTid = Data(dr, 6)
        res.mRegNumber = Data(dr, 7)
        res.mtakstType = Data(dr, 8)
        res.mrabatKode = Data(dr, 9)
        res.mrabatType = Data(dr, 10)

        Return res

    End Function

    ''' <summary>
    ''' The text has no filter. HentArray appends a WHERE clause when one is given.
    ''' </summary>
    Private Shared ReadOnly Property Selectstr() As String
        Get
            Return "SELECT Device_ID,ClientTime,Amount,gebyr100,Ptid,startTid,slutTid,regNumber, [takstType],[rabatKode],[rabatType] FROM CoinEvents"
        End Get
    End Property

    ''' <summary>
    ''' pWhere must not be Nothing because its Length is read. An empty string returns the whole
    ''' table. If the text already contains WHERE in any letter case, it is appended after a single
    ''' space. Otherwise " WHERE " is inserted first, so "ClientTime BETWEEN ... order by startTid"
    ''' becomes a filtered, ordered query.
    ''' </summary>
    Private Shared Function HentArray(ByVal pWhere As String) As List(Of CoinEvents)
        Dim res As New List(Of CoinEvents), re As CoinEvents
        Dim s As String = Selectstr, dr As SqlClient.SqlDataReader

        If pWhere.Length > 0 Then
            If pWhere.ToUpper.IndexOf("WHERE") < 0 Then
                s &= " WHERE "
            Else
                s &= " "
            End If
            s &= pWhere
        End If

        dr = Sydalor.Util.Data.SolBase.GetInstance.OpenDataReader(s, Nothing)
        ' If no reader could be opened, the caller gets an empty list rather than Nothing.
        If dr Is Nothing Then Return res


        While dr.Read
            re = GetByDr(dr)
            If re IsNot Nothing Then
                res.Add(re)
            End If
        End While
        dr.Close()

        Return res

    End Function
    ''' <summary>
    ''' Uses reflection to write every instance field found on the runtime type as "name = value",
    ''' separated by commas, for example "CoinEvents [mDevice_ID = 5, mAmount = 20, ...]". Field
    ''' order is whatever GetFields returns.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim s As New System.Text.StringBuilder
        s.Append(Me.GetType.Name)
        s.Append(" [")

        Dim fields() As System.Reflection.FieldInfo
        fields = Me.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        For i As Integer = 0 To fields.Length - 1

            If (i > 0) Then
                s.Append(", ")
            End If

            s.Append(fields(i).Name)
            s.Append(" = ")
            s.Append(fields(i).GetValue(Me))
        Next

        s.Append("]")

        Return s.ToString

    End Function

    ''' <summary>
    ''' Public entry to HentArray. The default empty filter reads all rows.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "") As List(Of CoinEvents)

        Return HentArray(pWhere)

    End Function

    ''' <summary>
    ''' Builds a grouped query from DeviceIDAndAmount.SelectCoin followed directly by "WHERE ", so
    ''' that text must end in whitespace. Style 105 reads dd-mm-yyyy. The from time gets ":00" and
    ''' the to time gets ":59", so pToTime "23:59" includes that whole final minute. Single quotes
    ''' in the times are doubled so they stay inside the literal. The result is keyed by DeviceID.
    ''' SortedList.Add throws on a duplicate key, and GROUP BY Device_ID yields one row per device.
    ''' </summary>
    Public Shared Function HentCoinStatusByDate(ByVal pFromDate As Date, ByVal pToDate As Date, Optional ByVal pFromTime As String = "00:00", Optional ByVal pToTime As String = "23:59") As SortedList(Of Long, Sydalor.Util.Data.DeviceIDAndAmount)
        Dim res As New SortedList(Of Long, Sydalor.Util.Data.DeviceIDAndAmount)

        Dim sb As New Text.StringBuilder
        sb.Append(Sydalor.Util.Data.DeviceIDAndAmount.SelectCoin)
        sb.Append("WHERE ")

        sb.Append("(ClientTime BETWEEN  ")
        sb.Append("CONVERT(DATETIME, '" & pFromDate.ToString("dd-MM-yyyy") & " " & Replace(pFromTime, "'", "''") & ":00', 105) AND ")
        sb.Append("CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " " & Replace(pToTime, "'", "''") & ":59', 105)) ")

        sb.Append("GROUP BY Device_ID ")

        Dim dr As SqlClient.SqlDataReader = Nothing
        Try
            dr = Sydalor.Util.Data.SolBase.GetInstance.OpenDataReader(sb.ToString, Nothing)
        Catch ex As Exception
            dr = Nothing
        End Try

        If dr Is Nothing Then Return res
        Try

            While dr.Read

                Dim rv As Sydalor.Util.Data.DeviceIDAndAmount = Sydalor.Util.Data.DeviceIDAndAmount.Parse(dr)
                ' Each entry returned here is marked with withPart set to False.
                rv.withPart = False
                res.Add(rv.DeviceID, rv)

            End While

        Catch ex As Exception
            Throw
        Finally
            dr.Close()

        End Try

        Return res
    End Function

    ''' <summary>
    ''' Uses the same time window as HentCoinStatusByDate but returns individual rows ordered by
    ''' startTid, while the filter applies to ClientTime. An empty device list means all devices.
    ''' The clause has no WHERE, so HentArray adds it.
    ''' </summary>
    Public Shared Function HentByTransactionTimeStampIncheck(ByVal pALDeviceID As List(Of Long), ByVal pFromDate As Date, ByVal pToDate As Date, Optional ByVal pFromTime As String = "00:00", Optional ByVal pToTime As String = "23:59") As List(Of CoinEvents)
        Dim str As String

        str = "ClientTime BETWEEN  CONVERT(DATETIME, '" & pFromDate.ToString("dd-MM-yyyy") & " " & Replace(pFromTime, "'", "''") & ":00', 105) AND CONVERT(DATETIME, '" & pToDate.ToString("dd-MM-yyyy") & " " & Replace(pToTime, "'", "''") & ":59', 105) "
        If pALDeviceID.Count > 0 Then
            str = str & "AND (Device_ID  " & devList(pALDeviceID) & ")"
        End If
        str = str & " order by startTid"
        Return HentAlle(str)

    End Function
    ''' <summary>
    ''' For one ID this returns "= 7". For [3, 7, 9] the loop builds " IN (3", then " IN (3,7", then
    ''' " IN (3,7,9", and the final ")" closes it. An empty list yields only ")", so callers pass at
    ''' least one ID.
    ''' </summary>
    Public Shared Function devList(ByVal devs As List(Of Long)) As String
        If devs.Count = 1 Then
            Return "= " & devs.Item(0).ToString
        End If
        Dim s As String = ""
        For Each devID As Long In devs
            If String.IsNullOrEmpty(s) Then
                s = " IN (" & devID.ToString
            Else
                s = s & "," & devID.ToString
            End If
        Next
        Return s & ")"
    End Function

    ''' <summary>
    ''' Covers whole days, from 00:00:00 on pFromDate to 23:59:59 on pToDate. Dates are written as
    ''' year-month-day with month and day zero-padded, so month 3 becomes "03", and read with
    ''' CONVERT style 102. The device filter is an OR chain in parentheses. The text starts with
    ''' "WHERE ", so HentArray only adds a space.
    ''' </summary>
    Public Shared Function HentFraDeviceIDsAndTime(ByVal pALDeviceID As List(Of Long), ByVal pFromDate As Date, ByVal pToDate As Date) As List(Of CoinEvents)
        Dim ds As New DataSet
        Dim sDato As String

        Dim sb As New Text.StringBuilder
        '' Fortag hvis intet først skal med i SQL WHERE
        sb.Append("WHERE ")

        sb.Append("(ClientTime BETWEEN  ")
        sDato = pFromDate.Year.ToString
        Dim sMonth As String = pFromDate.Month.ToString, sDay As String = pFromDate.Day.ToString
        If sMonth.Length = 1 Then sMonth = "0" & sMonth
        If sDay.Length = 1 Then sDay = "0" & sDay
        sDato = sDato & "-" & sMonth & "-" & sDay

        sb.Append("CONVERT(DATETIME, '" & sDato & " 00:00:00', 102) AND ")
        sDato = pToDate.Year.ToString
        sMonth = pToDate.Month.ToString
        sDay = pToDate.Day.ToString
        If sMonth.Length = 1 Then sMonth = "0" & sMonth
        If sDay.Length = 1 Then sDay = "0" & sDay
        sDato = sDato & "-" & sMonth & "-" & sDay
        sb.Append("CONVERT(DATETIME, '" & sDato & " 23:59:59', 102)) ")

        If pALDeviceID.Count > 0 Then
            sb.Append("AND ")
            For i As Integer = 0 To pALDeviceID.Count - 1
                If i = 0 Then
                    sb.Append("(Device_ID = " & CStr(pALDeviceID(i)))
                Else
                    sb.Append("OR Device_ID = " & CStr(pALDeviceID(i)))
                End If
            Next
            sb.Append(")")
        End If

        Return HentAlle(sb.ToString)

    End Function

    ''' <summary>
    ''' dateTimeStr is whatever follows "ClientTime", such as a BETWEEN range. strDev has the form
    ''' devList returns. Rows follow DeviceIDAndAmountGebyr.SelectCoin's 13 columns, are parsed with
    ''' its Parse method, and are ordered by ClientTime. No reader gives an empty list.
    ''' </summary>
    Public Shared Function HentAlleDevAmount(ByVal dateTimeStr As String, ByVal strDev As String) As List(Of DeviceIDAndAmountGebyr)
        Dim s As String
        s = DeviceIDAndAmountGebyr.SelectCoin & " WHERE ClientTime " & dateTimeStr
        If Not String.IsNullOrEmpty(strDev) Then
            s &= " AND (DEVICE_ID " & strDev & ")"
        End If
        s &= " order by ClientTime "
        Dim dr As SqlClient.SqlDataReader
        dr = Sydalor.Util.Data.SolBase.GetInstance.OpenDataReader(s, Nothing)
        Dim res As New List(Of DeviceIDAndAmountGebyr), re As DeviceIDAndAmountGebyr
        If dr Is Nothing Then Return res

        While dr.Read

            re = DeviceIDAndAmountGebyr.Parse(dr)
            res.Add(re)

        End While

        dr.Close()

        Return res

    End Function
    Private mDevice_ID As Long = 0
    ''' <summary>
    ''' Nothing for a Date is its minimum value, not a null. The three string fields below have no
    ''' initializer and remain Nothing until GetByDr sets them.
    ''' </summary>
    Private mClientTime As Date = Nothing
    Private mAmount As Long = 0
    Private mGebyr100 As Long = 0
    Private mPtid As Long = 0
    Private mStartTid As Date = Nothing
    Private mSlutTid As Date = Nothing
    Private mRegNumber As String = ""
    Private mtakstType As String
    Private mrabatKode As String
    Private mrabatType As String


End Class
