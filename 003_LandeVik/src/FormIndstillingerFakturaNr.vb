' Shows and edits a single invoice-number record. On load, the first record from
' FakturaNr.HentAlle with an always-true condition is displayed and kept in mFakturaNr. OK writes
' the typed number into that record, or into a new one if none was loaded, saves it with Gem, then
' redisplays its timestamps.
Imports Sydalor.Util.DataLayer

Public Class FormIndstillingerFakturaNr
  ''' <summary>
  ''' Shared between Load and OK. It stays Nothing when no record exists, which makes OK create one.
  ''' </summary>
  Private mFakturaNr As FakturaNr

  Private Sub FormFakturaNr_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim lArrayList As ArrayList
    Dim lFakturaNr As FakturaNr

    lArrayList = FakturaNr.HentAlle("1 = 1")
    For Each lFakturaNr In lArrayList
      With lFakturaNr
        TextBoxFakturaNr.Text = .FakturaNr
        TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp
        TextBoxCreateDate.Text = .CreateDate
      End With
      mFakturaNr = lFakturaNr
      ' Only the first returned record is used; any others are ignored.
      Exit For
    Next
  End Sub

  Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
    Close()
  End Sub

  Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
    Dim lFakturaNr As Long

    ' Empty input, or input that is not a whole number within range, does nothing: no message and no save.
    If TextBoxFakturaNr.Text <> "" Then
      If Long.TryParse(TextBoxFakturaNr.Text, lFakturaNr) Then
        If mFakturaNr Is Nothing Then
          ' The current time is passed for both date arguments.
          mFakturaNr = New FakturaNr(lFakturaNr, Now, Now)
        Else
          mFakturaNr.FakturaNr = lFakturaNr
        End If
        ' On failure the text boxes are not refreshed, but mFakturaNr already holds the new
        ' number.
        If mFakturaNr.Gem = False Then
          MessageBox.Show(Me, "Fejl i gem", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If
        With mFakturaNr
          TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp
          TextBoxCreateDate.Text = .CreateDate
        End With
      End If
    End If
  End Sub
End Class
