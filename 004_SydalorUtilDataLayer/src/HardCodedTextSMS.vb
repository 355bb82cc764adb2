Imports System.Data.SqlClient
Imports Sydalor.Util.Data


''' <summary>
''' This class has no base class, so it carries its own sqlVal and reads columns with plain IsDBNull
''' checks rather than inherited helpers.
''' </summary>
Public Class HardCodedTextSMS

#Region "Variable declarations"

    ''' <summary>
    ''' mUpdateTimeStamp doubles as a concurrency token: Gem's UPDATE matches the row only while
    ''' this value equals the stored one.
    ''' </summary>
    Private mID As Long = Nothing
    Private mHardCodedText As String = Nothing
    Private mShortText As String = Nothing
    Private mCreateDate As Date = Nothing
    Private mUpdateTimeStamp As Date = Nothing
#End Region
#Region "Get/Set"
    Public Property ID() As Long
        Get
            ID = mID
        End Get
        Set(ByVal Value As Long)
            mID = Value
        End Set
    End Property
    Public Property HardCodedText() As String
        Get
            HardCodedText = mHardCodedText
        End Get
        Set(ByVal Value As String)
            mHardCodedText = Value
        End Set
    End Property
    Public Property ShortText() As String
        Get
            ShortText = mShortText
        End Get
        Set(ByVal Value As String)
            mShortText = Value
        End Set
    End Property
    Public Property CreateDate() As Date
        Get
            CreateDate = mCreateDate
        End Get
        Set(ByVal Value As Date)
            mCreateDate = Value
        End Set
    End Property
    Public Property UpdateTimeStamp() As Date
        Get
            UpdateTimeStamp = mUpdateTimeStamp
        End Get
        Set(ByVal Value As Date)
            mUpdateTimeStamp = Value
        End Set
    End Property
#End Region
#Region "Constructors"

    ''' <summary>
    ''' Builds an unsaved row with mID 0, so Gem inserts it. The insert does not send the dates
    ''' given here. After a successful insert, UpdateTimeStamp is replaced by the stored value,
    ''' while CreateDate keeps what was passed.
    ''' </summary>
    Public Sub New(ByVal pHardCodedText As String, ByVal pShortText As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        MyBase.New()
        mHardCodedText = pHardCodedText
        mShortText = pShortText
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

    Private Sub New()
        MyBase.New()
    End Sub

    Private Sub New(ByVal pID As Long, ByVal pHardCodedText As String, ByVal pShortText As String, ByVal pCreateDate As Date, ByVal pUpdateTimeStamp As Date)
        MyBase.New()
        mID = pID
        mHardCodedText = pHardCodedText
        mShortText = pShortText
        mCreateDate = pCreateDate
        mUpdateTimeStamp = pUpdateTimeStamp
    End Sub

#End Region
#Region " Get functions "

    ''' <summary>
    ''' Loads one row by ID through the adapter's select command. Returns Nothing when no row
    ''' matches, otherwise the first row mapped by GetByDr.
    ''' </summary>
    Public Shared Function HentFraId(ByVal pId As Long) As HardCodedTextSMS

        Dim lDR As IDataReader
        lDR = SolBase.GetInstance.OpenDataAdapter( _
            "SELECT ID,HardCodedText,ShortText,CreateDate,UpdateTimeStamp FROM HardCodedTextSMS WHERE ID = " & pId).SelectCommand.ExecuteReader
        If Not lDR.Read Then
            ' No match found
            lDR.Close()
            Return Nothing
        End If

        ' Get a class instance
        Dim lclass As New HardCodedTextSMS

        ' Populate class
        lclass = GetByDr(lDR)

        ' Close datareader
        lDR.Close()
        Return lclass

    End Function

    ''' <summary>
    ''' DBNull columns become Nothing, which the field types turn into 0, the default Date or a
    ''' Nothing string. IIf evaluates both branches, so GetValue runs even for null columns.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As IDataReader) As HardCodedTextSMS
        Dim lClass As New HardCodedTextSMS
        lClass.mID = IIf(IsDBNull(dr.GetValue(0)), Nothing, dr.GetValue(0))
        lClass.mHardCodedText = IIf(IsDBNull(dr.GetValue(1)), Nothing, dr.GetValue(1))
        lClass.mShortText = IIf(IsDBNull(dr.GetValue(2)), Nothing, dr.GetValue(2))
        lClass.mCreateDate = IIf(IsDBNull(dr.GetValue(3)), Nothing, dr.GetValue(3))
        lClass.mUpdateTimeStamp = IIf(IsDBNull(dr.GetValue(4)), Nothing, dr.GetValue(4))

        Return lClass
    End Function
#End Region
#Region " Database persistence "
    ''' <summary>
    ''' Inserts when mID is 0 or -1 and updates otherwise. The update succeeds only if the stored
    ''' UpdateTimeStamp still equals the one held here, so a row changed elsewhere since loading
    ''' gives 0 affected rows and False. On success the new timestamp is read back, and the next
    ''' update must match it.
    ''' </summary>
    Public Function Gem() As Boolean
        Dim lSQL As String
        Dim lRecsAffected As Long
        If (mID <> -1) And (mID <> 0) Then
            ' SqlVal resolves to the private sqlVal below, because names are case-insensitive. It
            ' formats mUpdateTimeStamp down to milliseconds for the equality test.
            lSQL = "UPDATE HardCodedTextSMS SET " & "HardCodedText = " & SqlVal(mHardCodedText) & ", " & "ShortText =" & SqlVal(mShortText) & ", " & "UpdateTimeStamp = CONVERT(DATETIME, getdate(), 120) WHERE ID = " & mID & " AND UpdateTimeStamp = " & SqlVal(mUpdateTimeStamp)
            lRecsAffected = SolBase.GetInstance.ExecuteQuery(lSQL, Nothing)

            If lRecsAffected <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (lRecsAffected <> 0)
        Else
            ' New rows get UpdateTimeStamp from the server clock. The identity returned by the
            ' batch's SELECT @@IDENTITY becomes mID, and 0 counts as failure.
            lSQL = "INSERT INTO HardCodedTextSMS " & "(HardCodedText, ShortText, UpdateTimeStamp) VALUES (" & SqlVal(mHardCodedText) & ", " & SqlVal(mShortText) & ", " & "CONVERT(DATETIME, getdate(), 120)); SELECT   @@IDENTITY AS NewID;"
            mID = SolBase.GetInstance.ExecuteScalar(lSQL, Nothing)
            If mID <> 0 Then
                SetLastUpdateAfterInsertUpdate()
            End If
            Return (mID <> 0)
        End If

    End Function


    ''' <summary>
    ''' Deletes by ID alone, without the timestamp check that Gem's update uses. Only mID = -1
    ''' throws.
    ''' </summary>
    Public Function Slet() As Boolean

        Dim lRes As Long
        If mID = -1 Then
            Throw New InvalidOperationException("Unable to delete " & "HardCodedTextSMS" & ", as it doesn't have a primary key")
        End If

        lRes = SolBase.GetInstance.ExecuteQuery("DELETE FROM HardCodedTextSMS WHERE " & "ID = " & mID, Nothing)
        Return (lRes <> 0)

    End Function

    Public Overrides Function ToString() As String
        Dim lSB As New Text.StringBuilder
        Dim i As Integer
        Dim lFields() As Reflection.FieldInfo

        lSB.Append(Me.GetType.Name)
        lSB.Append(" [")
        lFields = Me.GetType().GetFields(System.Reflection.BindingFlags.NonPublic Or _
                Reflection.BindingFlags.Instance Or _
                Reflection.BindingFlags.Public)
        For i = 0 To lFields.Length - 1
            If i > 0 Then
                lSB.Append(", ")
            End If
            lSB.Append(lFields(i).Name)
            lSB.Append(" = ")
            lSB.Append(lFields(i).GetValue(Me))
        Next

        lSB.Append("]")
        Return lSB.ToString
    End Function

    ''' <summary>
    ''' Turns a value into SQL literal text. Nothing becomes NULL, strings are quoted with each '
    ''' doubled (it's becomes 'it''s'), and Booleans become 1 or 0. Dates use the datetime branch,
    ''' and anything else uses its ToString text unquoted. A Date at its default value is not
    ''' Nothing, so it is formatted rather than sent as NULL.
    ''' </summary>
    Private Function sqlVal(ByVal vValue As Object) As String
        Dim lRet As String

        If vValue Is Nothing Then
            Return "NULL"
        End If

        ' Types are matched on the lower-cased full type name, so System.String gives
        ' system.string.
        Select Case LCase(vValue.GetType.ToString)
            Case "system.integer", "system.long", "system.int16", "system.int32", "system.int64", "system.single"
                lRet = vValue.ToString()
            Case "system.string"
                lRet = "'" & vValue.ToString().Replace("'", "''") & "'"
            Case "system.boolean"
                lRet = IIf(CBool(vValue), "1", "0")
            Case "system.datetime"
                Dim lDate, lYear, lMonth, lDay, lTime, lMSec As String
                Dim lTimeStamp As String = String.Empty
                Dim lTime2 As String

                ' Parts are zero-padded by hand: month 3 becomes 03, day 9 becomes 09, and
                ' millisecond 7 gets the prefix 00 to give 007. The literal then reads
                ' year-month-day hours:minutes:seconds.milliseconds.
                lYear = vValue.Year.ToString
                lMonth = vValue.Month.ToString
                lDay = vValue.Day.ToString
                lMSec = vValue.Millisecond.ToString
                ' The invariant culture keeps the 24-hour, colon-separated time form whatever the
                ' machine's settings.
                lTime = CDate(vValue).ToString("HH:mm:ss", Globalization.CultureInfo.InvariantCulture)

                lMonth = IIf(lMonth.Length < 2, "0" & lMonth, lMonth)
                lDay = IIf(lDay.Length < 2, "0" & lDay, lDay)
                Select Case lMSec.Length
                    Case 0
                        lTimeStamp = "000"
                    Case 1
                        lTimeStamp = "00"
                    Case 2
                        lTimeStamp = "0"
                    Case Else
                        lTimeStamp = ""
                End Select
                lTimeStamp &= lMSec

                lDate = lYear & "-" & lMonth & "-" & lDay

                If lTime.Length <> 8 Then
                    lTime2 = "00:00:00.000"
                Else
                    lTime2 = lTime & "." & lTimeStamp
                End If

                ' The server parses the literal through CONVERT with style 120, which matches the
                ' year-month-day order built above.
                lRet = "CONVERT(DATETIME, '" & lDate & " " & lTime2 & "', 120)"
            Case Else
                lRet = vValue.ToString
        End Select

        Return lRet
    End Function

    ''' <summary>
    ''' Keeping this value current lets the next Gem update pass its timestamp check.
    ''' </summary>
    Private Sub SetLastUpdateAfterInsertUpdate()
        Dim lSQL As String

        lSQL = "Select UpdateTimeStamp FROM HardCodedTextSMS WHERE ID = " & mID
        mUpdateTimeStamp = SolBase.GetInstance.ExecuteScalar(lSQL, Nothing)

    End Sub
#End Region
#Region "Get All"
    ''' <summary>
    ''' pWhere is inserted after WHERE as raw SQL; the default 1 = 1 returns all rows. The result is
    ''' an ArrayList of HardCodedTextSMS objects built by GetByDs.
    ''' </summary>
    Public Shared Function HentAlle(Optional ByVal pWhere As String = "1 = 1") As ArrayList
        Dim lDS As New DataSet
        Dim lArrayList As New ArrayList

        Dim lSQL As String
        lSQL = "SELECT ID,HardCodedText,ShortText,CreateDate,UpdateTimeStamp FROM HardCodedTextSMS WHERE " & pWhere

        SolBase.GetInstance.FillDataSet(lSQL, lDS, "HardCodedTextSMS", True)

        lArrayList = GetByDs(lDS, "HardCodedTextSMS")
        Return lArrayList
    End Function


    ''' <summary>
    ''' Builds one object per row of the DataSet table HardCodedTextSMS, by column position, through
    ''' the public setters. DBNull gives ID 0 and Nothing for the other columns, which the Date
    ''' properties hold as the default Date.
    ''' </summary>
    Private Shared Function GetByDs(ByVal dataset As DataSet, ByVal HardCodedTextSMS As String) As ArrayList
        Dim lclass As HardCodedTextSMS
        Dim lArrayList As New ArrayList
        Dim i As Integer
        Dim lDT As DataTable

        lDT = dataset.Tables("HardCodedTextSMS")
        For i = 0 To lDT.Rows.Count - 1
            lclass = New HardCodedTextSMS
            lclass.ID = If(IsDBNull(lDT.Rows(i).Item(0)), 0, CLng(lDT.Rows(i).Item(0)))
            lclass.HardCodedText = If(IsDBNull(lDT.Rows(i).Item(1)), Nothing, CStr(lDT.Rows(i).Item(1)))
            lclass.ShortText = If(IsDBNull(lDT.Rows(i).Item(2)), Nothing, CStr(lDT.Rows(i).Item(2)))
            lclass.CreateDate = If(IsDBNull(lDT.Rows(i).Item(3)), Nothing, CDate(lDT.Rows(i).Item(3)))
            lclass.UpdateTimeStamp = If(IsDBNull(lDT.Rows(i).Item(4)), Nothing, CDate(lDT.Rows(i).Item(4)))

            lArrayList.Add(lclass)
        Next i
        lDT = Nothing

        Return lArrayList
    End Function
#End Region
#Region "Read Only properties (Enums if defined)"
    ''' <summary>
    ''' Members mirror the table's columns in the order the SELECT statements use.
    ''' </summary>
    Public Enum Variable
        ID
        HardCodedText
        ShortText
        CreateDate
        UpdateTimeStamp
    End Enum

    Private Shared Function getVariableName(ByVal vVariable As Variable) As String
        Select Case vVariable
            Case Variable.HardCodedText
                Return ""
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Builds a SELECT DISTINCT ... ORDER BY query on the name that getVariableName returns, then
    ''' collects the first column of each result row.
    ''' </summary>
    Public Shared Function GetUniqueValues(ByVal vVariable As Variable) As ArrayList
        Dim lRet As New ArrayList
        Dim lDS As New DataSet
        Dim lVariableName As String
        Dim i As Integer
        Dim lDT As DataTable

        ' Make sql
        lVariableName = getVariableName(vVariable)

        Dim lSQL As String
        lSQL = "SELECT DISTINCT " & lVariableName.ToString & " FROM " & "HardCodedTextSMS" & " "
        lSQL &= " ORDER BY " & lVariableName.ToString

        ' Execute Query
        SolBase.GetInstance.FillDataSet(lSQL, lDS, "HardCodedTextSMS", True)

        lDT = lDS.Tables("HardCodedTextSMS")
        For i = 0 To lDT.Rows.Count - 1
            ' DBNull becomes an empty string, and other values their ToString text.
            lRet.Add(IIf(IsDBNull(lDT.Rows(i).Item(0)), "", lDT.Rows(i).Item(0).ToString))
        Next i
        lDT = Nothing

        Return lRet
    End Function

#End Region

End Class
