' Edits the print settings for one user control and keeps them in the shared ini object
' glbNewIniFile, under a section named after that control. The constructor stores the control
' name. Load derives the section name from it and fills the header, logo and underline fields from
' the stored keys. BrowseLogo only puts a chosen image path into the logo box. The OK handler
' writes every field back to the same section, saves and closes the form, so it relies on Load
' having set the section name first.
Imports System.IO
Public Class FormIndstillingerPrint
    ''' <summary>
    ''' Control name from the constructor; it is used in the caption and in the ini section name.
    ''' </summary>
    Private mUserControlName As String
    ''' <summary>
    ''' Assigned only in the Load handler; the OK handler writes under this section.
    ''' </summary>
    Private mPrintSectionName As String

#Region "Constructors"

    Public Sub New(ByVal pUserControlName As String)

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mUserControlName = pUserControlName

        'Update text
        Me.Text = Me.Text & " " & mUserControlName


    End Sub

#End Region
    Private Sub ButtonBrowseLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowseLogo.Click
        BrowseLogo()
    End Sub
    ''' <summary>
    ''' The file is opened only to confirm it can be read and is closed right away; only its path is
    ''' kept, and OK stores that path as the Logo key.
    ''' </summary>
    Private Sub BrowseLogo()

        Dim myStream As Stream
        Dim openFileDialog1 As New OpenFileDialog()

        openFileDialog1.InitialDirectory = "c:\"
        openFileDialog1.Filter = "jpg files (*.jpg)|*.jpg|gif files (*.gif)|*.gif"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            myStream = openFileDialog1.OpenFile()
            If (myStream IsNot Nothing) Then
                Dim nextFileName As String = openFileDialog1.FileName
                TextBoxLogo.Text = nextFileName
                myStream.Close()
            End If
        End If

    End Sub
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click


        With glbNewIniFile
            .AddSection(mPrintSectionName, False)
            ' Combo boxes are saved by their displayed Text, not their index, and Load matches
            ' that text back case-insensitively.
            .AddKey("Header", TextBoxHeader.Text, mPrintSectionName, False, Nothing)
            .AddKey("HeaderAlignment", ComboBoxHeaderAlignment.Text, mPrintSectionName, False, Nothing)
            .AddKey("HeaderSize", ComboBoxHeaderSize.Text, mPrintSectionName, False, Nothing)
            ' CStr(True) gives "True", which Load lowercases to "true" when restoring the
            ' checkbox.
            .AddKey("HeaderUnderline", CStr(CheckBoxHeaderUnderline.Checked), mPrintSectionName, False, Nothing)
            .AddKey("Logo", TextBoxLogo.Text, mPrintSectionName, False, Nothing)
            .AddKey("LogoAlignment", ComboBoxLogoAlignment.Text, mPrintSectionName, False, Nothing)
            ' write
            .Save()
        End With

        Me.Close()

    End Sub
    Private Sub FormIndstillingerPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim selectedString As String

        ' For a control named "Liste" this gives section "PRINT_Liste", the same section the OK
        ' handler writes.
        mPrintSectionName = "PRINT_" & mUserControlName

        With glbNewIniFile

            TextBoxHeader.Text = .GetValueBySectionAndKey(mPrintSectionName, "Header")
            selectedString = .GetValueBySectionAndKey(mPrintSectionName, "HeaderAlignment").ToLower
            ' A stored value that matches no case leaves the combo's current selection unchanged.
            Select Case selectedString
                Case "venstre"
                    ComboBoxHeaderAlignment.SelectedIndex = 0
                Case "centreret"
                    ComboBoxHeaderAlignment.SelectedIndex = 1
                Case "højre"
                    ComboBoxHeaderAlignment.SelectedIndex = 2
            End Select
            selectedString = .GetValueBySectionAndKey(mPrintSectionName, "HeaderSize").ToLower
            Select Case selectedString
                Case "stor"
                    ComboBoxHeaderSize.SelectedIndex = 0
                Case "mellem"
                    ComboBoxHeaderSize.SelectedIndex = 1
                Case "lille"
                    ComboBoxHeaderSize.SelectedIndex = 2
            End Select
            selectedString = .GetValueBySectionAndKey(mPrintSectionName, "HeaderUnderline").ToLower
            ' Any value other than "true" or "false", including empty, leaves the checkbox as it
            ' is.
            Select Case selectedString
                Case "true"
                    CheckBoxHeaderUnderline.Checked = True
                Case "false"
                    CheckBoxHeaderUnderline.Checked = False
            End Select
            TextBoxLogo.Text = .GetValueBySectionAndKey(mPrintSectionName, "Logo")
            selectedString = .GetValueBySectionAndKey(mPrintSectionName, "LogoAlignment").ToLower
            ' Logo alignment offers only two choices: "venstre" maps to index 0 and "højre" to
            ' index 1.
            Select Case selectedString
                Case "venstre"
                    ComboBoxLogoAlignment.SelectedIndex = 0
                Case "højre"
                    ComboBoxLogoAlignment.SelectedIndex = 1
            End Select

        End With

    End Sub
End Class
