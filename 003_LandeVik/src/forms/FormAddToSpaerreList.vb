' Turns pasted card numbers into SpaerretKort entries, tagging each one with the firm whose prefix
' matches it. OnLoad reads the prefix rows from the database into prefixes. Gem takes the first
' space-separated token of each text line and passes it to AddCard. AddCard files the card under
' the first matching firm, or under UNKNOWN, in newCards. Cards already in cards, or repeated in
' the input, are skipped. The caller may set cards beforehand and reads newCards when the result
' is OK. No means nothing new was collected.
Imports LandeVik.Classes
Imports System.Data.SqlClient

Namespace forms
Public Class FormAddToSpaerreList
    Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' When left at Nothing, duplicates are filtered only against newCards.
  ''' </summary>
  Public cards As SortedList = Nothing
  Public newCards As SortedList = New SortedList()
  Private prefixes As ArrayList = New ArrayList()

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Private Sub ButtonFortryd_Click(sender As Object, e As EventArgs) Handles ButtonFortryd.Click
    DialogResult = System.Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub AddCard(card As String)
    If Not card Is Nothing AndAlso card.Length >= 1 Then
      ' SortedList.Add throws on a duplicate key, so both lists are checked first.
      If cards Is Nothing OrElse cards.IndexOfKey(card) <= -1 Then
        If newCards.IndexOfKey(card) <= -1 Then
          ' Prefixes are tried in load order, and the first match wins.
          For Each data As CardFirmData In prefixes
            If data.IsEqaul(card) Then
              Dim firmCard As SpaerretKort = New SpaerretKort(card, data.firm)
              newCards.Add(firmCard.CardNr, firmCard)
              Return
            End If
          Next

          Dim unknownCard As SpaerretKort = New SpaerretKort(card, "UNKNOWN")
          newCards.Add(unknownCard.CardNr, unknownCard)
        End If
      End If
    End If
  End Sub

  Private Sub ButtonGem_Click(sender As Object, e As EventArgs) Handles ButtonGem.Click
    For Each line As String In TextBoxCard.Lines()
      ' A line such as "1234 note" yields "1234". An empty line yields an empty token, which
      ' AddCard skips.
      Dim tokens() As String = line.Split(New Char() {" "c})
      AddCard(tokens(0))
    Next

    If newCards.Count > 0 Then
      DialogResult = System.Windows.Forms.DialogResult.OK
    Else
      DialogResult = System.Windows.Forms.DialogResult.No
    End If
  End Sub

  Protected Overrides Sub OnLoad(e As EventArgs)
    Dim connectionString As String = "data source=" & LANDEVIK_DATASOURCE & ";initial catalog=SBS BASE;user id=USER_PLACEHOLDER;password=PASSWORD_PLACEHOLDER;packet size=4096;persist security info=False"
    Dim conn As SqlConnection = New SqlConnection(connectionString)
    Dim sql As String = CardFirmData.SelectStr()
    Dim cmd As SqlCommand = New SqlCommand(sql, conn)

    ' If loading fails, the user is told, and cards whose prefix is missing are filed as UNKNOWN.
    Try
      conn.Open()
      Dim reader As SqlDataReader = cmd.ExecuteReader()
      Try
        While reader.Read()
          Dim data As CardFirmData = CardFirmData.Parse(reader)
          If data IsNot Nothing Then
            prefixes.Add(data)
          End If
        End While
      Finally
        ' The reader is closed even if Parse throws part-way through.
        reader.Close()
      End Try
    Catch ex As Exception
      MessageBox.Show(Me, "Kortpræfikserne kunne ikke hentes, så kort kan blive gemt som UNKNOWN." & Environment.NewLine & ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      cmd.Dispose()
      conn.Dispose()
    End Try
  End Sub

End Class
End Namespace
