' Represents one card number in the Spaerreliste table. A card is either new from the public
' constructor or loaded by Parse from a reader, and the class builds the SQL text to look it up,
' list it and store it. String values go into N'...' literals after SqlText doubles their single
' quotes. Show adds the card as a row to a ListView and sets the item's Tag to the object, so the
' row can lead back to it.
Imports System.Data.SqlClient

Public Class SpaerretKort

    ''' <summary>
    ''' -1 marks a card with no database ID; only Parse sets a real one.
    ''' </summary>
    Private _id As Long = - 1
    Private doSave As Boolean
    Private _cardNr As String
    Private _cardFirm As String
    Private _updateTime As Date
    Private _createDate As Date

    Private _item As ListViewItem = Nothing

    Public ReadOnly Property ID As Long
        Get
            Return _id
        End Get
    End Property

    Public ReadOnly Property CardNr As String
        Get
            Return _cardNr
        End Get
    End Property

    Public ReadOnly Property CardFirm As String
        Get
            Return _cardFirm
        End Get
    End Property

    Public ReadOnly Property UpdateTime As Date
        Get
            Return _updateTime
        End Get
    End Property

    Public ReadOnly Property CreateDate As Date
        Get
            Return _createDate
        End Get
    End Property

    Sub New(cNr As String, cFirm As String)
        _cardNr = cNr
        _cardFirm = cFirm
        _id = - 1
        _updateTime = Now()
        _createDate = Now()
        doSave = True
    End Sub

    Private Sub New()
        _cardNr = ""
        _cardFirm = ""
        _id = - 1
        _updateTime = Now()
        _createDate = Now()
    End Sub

    ''' <summary>
    ''' Doubling quotes keeps a value such as ab'c inside the literal as ab''c. Nothing becomes an
    ''' empty string.
    ''' </summary>
    Private Shared Function SqlText(s As String) As String
        If s Is Nothing Then Return ""
        Return s.Replace("'", "''")
    End Function

    Public Shared Function SelectStr() As String
        Return "SELECT ID, CardNumber, CardFirm, UpdateTimeStamp, CreateDate FROM Spaerreliste ORDER BY CardNumber"
    End Function

    Public Function SelectStr1() As String
        Return "SELECT ID FROM Spaerreliste where CardNumber=N'" & SqlText(_cardNr) & "'"
    End Function

    ''' <summary>
    ''' An ID above -1 gives an UPDATE that rewrites only CardNumber and lets the server set
    ''' UpdateTimeStamp. A new card gives an INSERT, the only statement that writes CardFirm.
    ''' Neither statement writes CreateDate.
    ''' </summary>
    Public Function GemStr() As String
        If ID > - 1 Then
            Return "UPDATE Spaerreliste SET CardNumber = N'" & SqlText(_cardNr) & "', UpdateTimeStamp = GETDATE() WHERE(ID = " & _id.ToString & ")"
        Else
            Return "INSERT INTO Spaerreliste (CardNumber, CardFirm) VALUES (N'" & SqlText(_cardNr) & "', N'" & SqlText(_cardFirm) & "')"
        End If
    End Function

    ''' <summary>
    ''' Columns are read by position in the order SelectStr lists them. Any read failure, such as a
    ''' NULL in a string column, returns Nothing instead of throwing.
    ''' </summary>
    Public Shared Function Parse(re As SqlDataReader) As SpaerretKort
        Dim OK As SpaerretKort = Nothing
        Try
            OK = New SpaerretKort()
            OK._id = re.GetInt64(0)
            OK._cardNr = re.GetString(1)
            OK._cardFirm = re.GetString(2)
            OK._updateTime = re.GetDateTime(3)
            OK._createDate = re.GetDateTime(4)
            OK.doSave = False
        Catch ex As Exception
            Return Nothing
        End Try
        Return OK
    End Function

    ''' <summary>
    ''' Both dates are shown as dd-MM-yyyy HH:mm after the card number and firm.
    ''' </summary>
    Public Sub Show(view As ListView)
        _item = view.Items.Add(CardNr)
        _item.Tag = Me
        _item.SubItems.Add(_cardFirm)
        _item.SubItems.Add(_updateTime.ToString("dd-MM-yyyy HH:mm"))
        _item.SubItems.Add(_createDate.ToString("dd-MM-yyyy HH:mm"))

    End Sub

End Class
