Imports System.Data.SqlClient

''' <summary>
''' Display settings for one database, loaded by databaseID. Hent always returns an object, falling
''' back to the defaults when no row can be read.
''' </summary>
Public Class Visningsrettigheder
    ''' <summary>
    ''' These initial values are the defaults: gebyrOnCard and aktKodeMaxAmount start True and the
    ''' rest False. Reset assigns the same values, so the two places must change together.
    ''' </summary>
    Private m_ID As Long = 0
    Private m_INITIALCATALOG As String = ""
    Private m_OreInAmount As Boolean = False
    Private m_gebyrOnCard As Boolean = True
    Private m_RegNrWithInchk As Boolean = False
    Private m_InchkRegnrFromCoin As Boolean = False
    Private m_aktKode As Boolean = False
    Private m_aktKodeMaxAmount As Boolean = True
    Private m_gebyrOnCoin As Boolean = False
    Private m_alleTransaktionerPtid As Boolean = False
    Private m_multiTakst As Boolean = False
    Private m_hasMobilPay As Boolean = False
    Private m_hasSwipp As Boolean = False
    Private m_rabatkode As Boolean = False
    Private m_phone As Boolean = False

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Restores the field initializer values, including ID 0. An ID of 0 after Hent therefore means
    ''' the defaults are in use.
    ''' </summary>
    Private Sub Reset()
        With Me
            .m_ID = 0
            .m_INITIALCATALOG = ""
            .m_OreInAmount = False
            .m_gebyrOnCard = True
            .m_RegNrWithInchk = False
            .m_InchkRegnrFromCoin = False
            .m_aktKode = False
            .m_aktKodeMaxAmount = True
            .m_gebyrOnCoin = False
            .m_alleTransaktionerPtid = False
            .m_multiTakst = False
            .m_hasMobilPay = False
            .m_hasSwipp = False
            .m_rabatkode = False
            .m_phone = False
        End With
    End Sub

    Public ReadOnly Property ID As Long
        Get
            Return m_ID
        End Get
    End Property
    Public ReadOnly Property INITIALCATALOG As String
        Get
            Return m_INITIALCATALOG
        End Get
    End Property
    Public ReadOnly Property OreInAmount As Boolean
        Get
            Return m_OreInAmount
        End Get
    End Property
    Public ReadOnly Property gebyrOnCard As Boolean
        Get
            Return m_gebyrOnCard
        End Get
    End Property
    Public ReadOnly Property gebyrOnCoin As Boolean
        Get
            Return m_gebyrOnCoin
        End Get
    End Property
    Public ReadOnly Property RegNrWithInchk As Boolean
        Get
            Return m_RegNrWithInchk
        End Get
    End Property
    Public ReadOnly Property InchkRegnrFromCoin As Boolean
        Get
            Return m_InchkRegnrFromCoin
        End Get
    End Property
    Public ReadOnly Property aktKode As Boolean
        Get
            Return m_aktKode
        End Get
    End Property
    Public ReadOnly Property aktKodeMaxAmount As Boolean
        Get
            Return m_aktKodeMaxAmount
        End Get
    End Property

    Public ReadOnly Property alleTransaktionerPtid As Boolean
        Get
            Return m_alleTransaktionerPtid
        End Get
    End Property
    Public ReadOnly Property multiTakst As Boolean
        Get
            Return m_multiTakst
        End Get
    End Property
    Public ReadOnly Property hasMobilPay As Boolean
        Get
            Return m_hasMobilPay
        End Get
    End Property
    Public ReadOnly Property hasSwipp As Boolean
        Get
            Return m_hasSwipp
        End Get
    End Property
    Public ReadOnly Property rabatkode As Boolean
        Get
            Return m_rabatkode
        End Get
    End Property
    Public ReadOnly Property phone As Boolean
        Get
            Return m_phone
        End Get
    End Property

    ''' <summary>
    ''' The string ends inside "(databaseID = ", and Hent appends the id and the closing
    ''' parenthesis. The column order must match the ordinals 0 to 14 in SetData.
    ''' </summary>
    Private Shared Function SqlStr() As String
        Return "SELECT ID, INITIALCATALOG, OreInAmount, gebyrOnCard, RegNrWithInchk,InchkRegnrFromCoin,aktKode,aktKodeMaxAmount, gebyrOnCoin,alleTransaktionerPtid,multiTakst,hasMobilPay, hasSwipp,rabatkode,phone" &
            " FROM Visningsrettigheder WHERE (databaseID = "
    End Function

    ''' <summary>
    ''' Uses only the first row. No reader or no row gives the defaults. Typed getters such as
    ''' GetInt64 and GetBoolean throw on a NULL or a mismatched column type, and Hent handles that.
    ''' </summary>
    Private Sub SetData(ByVal r As SqlDataReader)
        If (r Is Nothing) Then
            Reset()
            Exit Sub
        End If
        If (r.Read() = False) Then
            Reset()
            Exit Sub
        End If
        With Me
            .m_ID = r.GetInt64(0)
            .m_INITIALCATALOG = r.GetString(1)
            .m_OreInAmount = r.GetBoolean(2)
            .m_gebyrOnCard = r.GetBoolean(3)
            .m_RegNrWithInchk = r.GetBoolean(4)
            .m_InchkRegnrFromCoin = r.GetBoolean(5)
            .m_aktKode = r.GetBoolean(6)
            .m_aktKodeMaxAmount = r.GetBoolean(7)
            .m_gebyrOnCoin = r.GetBoolean(8)
            .m_alleTransaktionerPtid = r.GetBoolean(9)
            .m_multiTakst = r.GetBoolean(10)
            .m_hasMobilPay = r.GetBoolean(11)
            .m_hasSwipp = r.GetBoolean(12)
            .m_rabatkode = r.GetBoolean(13)
            .m_phone = r.GetBoolean(14)
        End With
    End Sub

    ''' <summary>
    ''' For example, dbid 12 produces "... WHERE (databaseID = 12)". A missing row or a read error
    ''' gives an object holding the defaults rather than Nothing. Errors while opening the reader
    ''' are outside the Try and reach the caller.
    ''' </summary>
    Public Shared Function Hent(ByVal dbid As Long) As Visningsrettigheder
        Dim tSQL As Sydalor.Util.Data.SolBase = Sydalor.Util.Data.SolBase.GetInstance()
        Dim tSQLStr As String = SqlStr() & dbid.ToString & ")"
        Dim tDr As SqlDataReader = tSQL.OpenDataReader(tSQLStr)
        Dim tmp As New Visningsrettigheder

        Try
            tmp.SetData(tDr)
        Catch ex As Exception
            ' Fields already copied before the getter threw are overwritten with the defaults
            ' here, so the result is never a partly filled mix.
            tmp.Reset()
        End Try
        ' Closes the reader after SetData whether reading succeeded or was reset.
        If (Not tDr Is Nothing) Then tDr.Close()
        Return tmp
    End Function
End Class
