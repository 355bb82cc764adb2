Option Explicit On
Option Strict Off
Imports System.Data.SqlClient
Imports System.Text
Imports Sydalor.Util.Data
''' <summary>
''' Stamoplysning
''' </summary>
Public Class BrugerMenu
    Inherits BasicData

    '----------------------------------------
    'Private datafelter
    '----------------------------------------
    Private mID As Long = Nothing
    ''' <summary>
    ''' Filled only by GetByDr from the second column of the query in HentAlleTilBase; there is no
    ''' setter, so a BrugerMenu is read-only once loaded.
    ''' </summary>
    Private mMenu As String = Nothing

    '----------------------------------------
    'Public Properties
    '----------------------------------------
    Public ReadOnly Property ID() As Long
        Get
            Return mID
        End Get
    End Property

    Public ReadOnly Property Menu() As String
        Get
            Return mMenu
        End Get
    End Property
    '----------------------------------------
    'Private Constructor til intern brug
    '----------------------------------------
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Builds one BrugerMenu from the reader's current row by column position, 0 for ID and 1 for
    ''' Menu, through the inherited Data helper. It therefore relies on the SELECT in
    ''' HentAlleTilBase listing Menu.ID and Menu.Menu first; CreateDate and UpdateTimeStamp are
    ''' fetched but not read.
    ''' </summary>
    Private Shared Function GetByDr(ByVal dr As SqlDataReader) As BrugerMenu
        'Populer et objekt fra en datareader

        Dim myObj As New BrugerMenu
        myObj.mID = Data(dr, 0)
        myObj.mMenu = Data(dr, 1)

        Return myObj
    End Function

    Public Shared Function HentAlleTilBase(ByVal pBase_KlientHash As String) As Generic.List(Of BrugerMenu)

        Dim ds As New DataSet
        Dim mySQL As StringBuilder = New StringBuilder 'String
        Dim vReturn As Generic.List(Of BrugerMenu)

        With mySQL
            ' DISTINCT is needed because the join yields one row per granted menu item, so a menu
            ' with three granted items would otherwise come back three times.
            .Append("SELECT DISTINCT Menu.ID,Menu.Menu,Menu.CreateDate,Menu.UpdateTimeStamp ")
            .Append("FROM BaseMenuPunktAdgang ")
            .Append("INNER JOIN ")
            .Append("MenuPunkt ON BaseMenuPunktAdgang.MenuPunkt_ID = MenuPunkt.ID INNER JOIN ")
            .Append("Menu ON MenuPunkt.MenuID = Menu.ID ")
            ' Single quotes in the hash are doubled so the value stays inside the literal, e.g.
            ' ab'c becomes 'ab''c'.
            .Append("WHERE BaseMenuPunktAdgang.Base_KlientHash = '" & Replace(pBase_KlientHash, "'", "''") & "' ")
            .Append("ORDER BY Menu.ID")

        End With
        Dim reader As SqlDataReader = Nothing
        vReturn = New Generic.List(Of BrugerMenu)
        ' Any exception while opening or reading is caught, and the rows read so far are still
        ' returned, so callers get an empty or partial list rather than an error.
        Try
            reader = SolBase.GetInstance().OpenDataReader(mySQL.ToString, Nothing)

            While reader.Read
                vReturn.Add(GetByDr(reader))
            End While

        Catch ex As Exception

        Finally
            ' The reader is still Nothing if OpenDataReader threw, hence the check before closing
            ' it.
            If Not reader Is Nothing Then reader.Close()
        End Try
        Return vReturn
    End Function
End Class
