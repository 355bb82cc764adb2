' Lets the user create or edit a single StatistikGruppe record that holds a name and a PZone. The
' constructor fixes the starting mode. Load then either blanks the fields or copies an existing
' group into them. OK validates the input, then either builds a new group or updates the existing
' one, calls Gem, and shows the saved timestamps. After that it switches to Edit mode, so a later
' OK updates the same object. The caller should set statistikGruppe before showing the form, and
' afterwards reads statistikGruppe and OK.
Imports Sydalor.Util.DataLayer

Public Class FormAddEditStatistikGrupper

#Region " Class definitions"
    Public Enum Mode
        Add
        Edit
    End Enum
#End Region

#Region " Class fields"
    ''' <summary>
    ''' Set by the constructor and changed to Edit after the first successful save.
    ''' </summary>
    Public mMode As Mode
    ''' <summary>
    ''' Only ever set to True, so it reports whether at least one save happened while the form was
    ''' open.
    ''' </summary>
    Public OK As Boolean = False
#End Region

#Region " Properties"

    Private _statistikGruppe As Sydalor.Util.DataLayer.StatistikGruppe
    Public Property statistikGruppe() As Sydalor.Util.DataLayer.StatistikGruppe
        Get
            Return _statistikGruppe
        End Get
        Set(ByVal Value As Sydalor.Util.DataLayer.StatistikGruppe)
            _statistikGruppe = Value
        End Set
    End Property
#End Region

#Region " Class methods"
    Public Sub New(ByVal pMode As Mode)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        mMode = pMode
    End Sub

    Private Sub FormAddEditAutomatGrupper_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A group left at Nothing is treated as a create even in Edit mode, which keeps
        ' InsertGruppe from reading a missing object.
        If mMode = Mode.Add Or statistikGruppe Is Nothing Then
            Me.Text = "Opret gruppe"
            ClearFields()
        Else
            Me.Text = "Rediger gruppe"
            InsertGruppe()
        End If
    End Sub

    Private Sub InsertGruppe()
        With statistikGruppe
            Me.TextBoxNavn.Text = .Navn
            Me.TextBoxPZone.Text = .PZone
            ' Shows day-month-year with 24-hour time and no seconds.
            Me.TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp.ToString("dd-MM-yyyy HH:mm")
            Me.TextBoxCreateDate.Text = .CreateDate.ToString("dd-MM-yyyy HH:mm")
        End With
    End Sub

    Private Sub ClearFields()
        Me.TextBoxNavn.Text = ""
        Me.TextBoxPZone.Text = ""
        Me.TextBoxUpdateTimeStamp.Text = ""
        Me.TextBoxCreateDate.Text = ""
    End Sub

    Private Function ValidateFields() As Boolean
        Dim valid As Boolean = True
        ' Only empty text is rejected; whitespace-only input passes.
        If TextBoxNavn.Text = "" Then
            valid = False
        ElseIf Me.TextBoxPZone.Text = "" Then
            valid = False
        End If
        Return valid
    End Function

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        If ValidateFields() Then
            If mMode = Mode.Add OrElse statistikGruppe Is Nothing Then
                ' Both date arguments get the current time.
                statistikGruppe = New Sydalor.Util.DataLayer.StatistikGruppe(TextBoxNavn.Text, TextBoxPZone.Text, Now(), Now())
            Else
                With statistikGruppe
                    .Navn = TextBoxNavn.Text
                    .PZone = TextBoxPZone.Text
                End With
            End If
            statistikGruppe.Gem()
            OK = True
            ' The dates are read back after Gem, so the fields show whatever the saved object
            ' holds.
            With statistikGruppe
                TextBoxCreateDate.Text = .CreateDate.ToString("dd-MM-yyyy HH:mm")
                TextBoxUpdateTimeStamp.Text = .UpdateTimeStamp.ToString("dd-MM-yyyy HH:mm")
            End With
            ' Without this switch, pressing OK again would build and save a second group.
            mMode = Mode.Edit
            MsgBox("Gruppen er gemt.")
        Else
            MsgBox("Fejl i indtastning")
        End If
    End Sub

    Private Sub ButtonAnnuller_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAnnuller.Click
        ' OK is left unchanged, so the caller sees False unless a save already succeeded.
        Me.Close()
    End Sub
#End Region

End Class
