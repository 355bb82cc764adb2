Imports System.Data.SqlClient
Imports System.Security.Cryptography

Public Class ANPR_door

    Public Shared ReadOnly Property selStr() As String
        Get
            Return "SELECT [ID],[kode],[expDate],[phone],[base],[bruger],[updatetime] FROM [dbo].[ANPR_doorKode] "
        End Get
    End Property

    ''' <summary>
    ''' Builds the INSERT for this instance, with the expiry set on the server as now plus exDiff
    ''' minutes (exDiff 30 gives an expDate 30 minutes after getdate()) and updatetime set to the
    ''' server's current time; single quotes in phone, base and bruger are doubled.
    ''' </summary>
    Private Function insertStr(ByVal exDiff As Integer) As String
        Return "INSERT INTO [dbo].[ANPR_doorKode]([kode],[expDate],[phone],[base],[bruger],[updatetime]) VALUES('" + kode + "',dateadd(mi," + (exDiff.ToString) + ", getdate()),'" + Replace(phone, "'", "''") + "','" + Replace(base, "'", "''") + "','" + Replace(bruger, "'", "''") + "',getdate())"
    End Function

    Public ID As Long
    Public kode As String
    Public expDate As DateTime
    Public phone As String
    Public base As String
    Public bruger As String
    Public updatetime As DateTime

    ''' <summary>
    ''' Reads the columns by position, so the reader must come from a query whose columns follow
    ''' selStr's order; each column is read with a typed getter and expects a non-null value.
    ''' </summary>
    Public Shared Function Parse(ByVal re As SqlDataReader) As ANPR_door
        Return New ANPR_door() With {
            .ID = re.GetInt64(0),
            .kode = re.GetString(1),
            .expDate = re.GetDateTime(2),
            .phone = re.GetString(3),
            .base = re.GetString(4),
            .bruger = re.GetString(5),
            .updatetime = re.GetDateTime(6)
        }
    End Function


    ''' <summary>
    ''' Draws random codes until one has no existing row, inserts it, then reads the row back so the
    ''' caller gets the database-assigned ID and server-side times; returns Nothing if the lookup or
    ''' the insert throws.
    ''' </summary>
    Public Shared Function Create(ByVal sComm As SqlCommand, ByVal phone As String, ByVal base As String, ByVal bruger As String, ByVal expDiff As Integer) As ANPR_door
        Dim k As String = ""
        Try
            ' A code that matches an existing row is cleared to empty, which keeps the loop
            ' drawing until a free code turns up.
            Do While String.IsNullOrEmpty(k)
                k = Kodetest
                sComm.CommandText = selStr + " where [kode]='" + k + "'"
                Dim re As SqlDataReader = sComm.ExecuteReader
                If (re) IsNot Nothing Then
                    If re.Read() Then k = ""
                    re.Close()
                End If
            Loop
        Catch ex As Exception
            Return Nothing
        End Try

        Dim n As New ANPR_door With {
            .kode = k,
            .phone = phone,
            .base = base,
            .bruger = bruger
        }
        sComm.CommandText = n.insertStr(expDiff)
        Try
            sComm.ExecuteNonQuery()
        Catch ex As Exception
            Return Nothing
        End Try
        ' Re-reads by the new code. If no row comes back, n keeps the unsaved values with ID 0 and
        ' default dates.
        sComm.CommandText = selStr + " where [kode]='" + n.kode + "'"
        Dim re2 As SqlDataReader = sComm.ExecuteReader
        Try
            If (re2) IsNot Nothing Then
                If re2.Read() Then
                    n = Parse(re2)
                End If
                re2.Close()
            End If
        Catch ex As Exception
            n = Nothing
        End Try
        Return n
    End Function

    ''' <summary>
    ''' Each read returns a new five-character code made of digits 1-9 and the letters A to X, with
    ''' O left out.
    ''' </summary>
    Private Shared ReadOnly Property Kodetest() As String
        Get
            Dim tmp As String = ""
            Dim rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            Dim buf(0) As Byte
            Dim i As Integer
            Dim n As Integer, o As Char
            i = Convert.ToInt32("A"c)
            Do While tmp.Length < 5
                Do
                    rng.GetBytes(buf)
                Loop While buf(0) >= 238
                ' Values 0-9 become a digit and 10-33 a letter counted from A, e.g. byte 45 gives
                ' 45 Mod 34 = 11 and then the letter B. A result of 0 or the letter O adds
                ' nothing, so the outer loop runs again.
                n = buf(0) Mod 34
                If n < 10 Then
                    If n <> 0 Then tmp += n.ToString
                Else
                    o = Convert.ToChar(n - 10 + i)
                    If o <> "O"c Then
                        tmp += o
                    End If
                End If
            Loop
            Return tmp
        End Get
    End Property

    ''' <summary>
    ''' Returns every code whose expDate is at or after t. t is cut to the minute, so 14:37:52 is
    ''' sent as 14:37:00. Style 105 makes the server read the text as dd-mm-yyyy.
    ''' </summary>
    Public Shared Function ActiveKodes(ByVal sComm As SqlCommand, ByVal t As DateTime) As List(Of ANPR_door)
        sComm.CommandText = selStr + " where [expDate]>= convert(datetime,'" + t.ToString("dd-MM-yyyy HH:mm:00") + "',105)"
        Dim kodes As New List(Of ANPR_door)
        Dim re As SqlDataReader = Nothing
        Try
            re = sComm.ExecuteReader
            Do While re.Read()
                Dim k As ANPR_door = Parse(re)
                kodes.Add(k)
            Loop
        Catch ex As Exception
            ' Errors go to the caller, and the Finally block still closes the reader.
            Throw
        Finally
            If re IsNot Nothing Then re.Close()
        End Try
        Return kodes
    End Function

End Class
