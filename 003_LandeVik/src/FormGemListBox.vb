' Exports the items of a ListBox handed in by the caller to a file, either as plain text through
' SaveListBoxToFile or as HTML by copying the items into a one-column ListView and passing it to
' ListviewParser. The target folder is kept in the global ini settings under section mSectionName,
' keyed by the caller's user control name. It is read in the constructor and written back whenever
' the user picks a folder. On load the folder browser opens only if no folder was stored, and
' TextBoxBrowseFolder.Tag holds the previous folder for fallback and change detection.
Imports Sydalor.Util.Functions

Partial Public Class FormGemListBox
    Inherits System.Windows.Forms.Form
    Private mUserControlName As String
    ''' <summary>
    ''' Ini section shared by every instance, so each user control name is a separate key within it.
    ''' </summary>
    Private mSectionName As String = "SavePathListBox"
    Private mListBox As ListBox
    Private mFastFilnavn As String
    Private mHeaderText As String

    ''' <summary>
    ''' pFastFilnavn prefills the file name box; pHeaderText is used only in the HTML title.
    ''' </summary>
    Public Sub New(ByVal pUserControlName As String, ByVal plistBox As Windows.Forms.ListBox, Optional ByVal pFastFilnavn As String = "", Optional ByVal pHeaderText As String = "")
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        mListBox = plistBox
        mUserControlName = pUserControlName
        mFastFilnavn = pFastFilnavn
        mHeaderText = pHeaderText
        Me.TextBoxFilnavn.Text = pFastFilnavn
        Me.TextBoxBrowseFolder.Text = glbNewIniFile.GetValueBySectionAndKey(mSectionName, mUserControlName)
        ' Tag keeps the loaded folder so BrowseToFolder can restore it or tell whether it changed.
        Me.TextBoxBrowseFolder.Tag = Me.TextBoxBrowseFolder.Text
    End Sub

    Private Sub ButtonBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowseFolder.Click
        BrowseToFolder()
    End Sub


    ''' <summary>
    ''' Called from the button and from Load; both Try blocks report errors in a message box instead
    ''' of throwing.
    ''' </summary>
    Private Sub BrowseToFolder()
        Try
            Me.folderBrowserDlg.ShowNewFolderButton = True
            Me.folderBrowserDlg.RootFolder = System.Environment.SpecialFolder.Desktop
            Me.folderBrowserDlg.SelectedPath = Me.TextBoxBrowseFolder.Text
        Catch ex As Exception
            MessageBox.Show(Me, "GemListBox BrowseToFolder" & vbCrLf & ex.Message, "Fejl init søg mappe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Taken before the dialog opens, so Tag is the folder as it was just before this browse.
        Me.TextBoxBrowseFolder.Tag = Me.TextBoxBrowseFolder.Text

        Try
            If Me.folderBrowserDlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Me.TextBoxBrowseFolder.Text = Me.folderBrowserDlg.SelectedPath()
                ' An OK result with an empty path keeps the earlier folder instead of blanking it.
                If Me.TextBoxBrowseFolder.Text = "" Then
                    Me.TextBoxBrowseFolder.Text = CStr(Me.TextBoxBrowseFolder.Tag)
                End If
                ' Gem i Ini
                glbNewIniFile.AddSection(Me.mSectionName)
                ' The key is set in memory on every OK, but the ini file is written to disk only
                ' when the folder actually changed.
                glbNewIniFile.AddKey(Me.mUserControlName, Me.TextBoxBrowseFolder.Text, Me.mSectionName)
                If Me.TextBoxBrowseFolder.Text <> Me.TextBoxBrowseFolder.Tag Then
                    glbNewIniFile.Save()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(Me, "GemListBox BrowseToFolder" & vbCrLf & ex.Message, "Fejl init søg mappe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private m_sMessage As String = ""

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' Both the folder and the file name must be filled, although the message mentions only the
        ' folder.
        If Me.TextBoxBrowseFolder.Text <> "" And Me.TextBoxFilnavn.Text <> "" Then
            Dim lfolder As String = Me.TextBoxBrowseFolder.Text

            ' Ensures a separator so folder and file name concatenate into a valid path, e.g.
            ' C:\out plus a.txt gives C:\out\a.txt.
            If Not lfolder.EndsWith("\") Then
                lfolder = lfolder & "\"
            End If
            Me.Cursor = Cursors.WaitCursor
            If Me.CheckBoxHtml.Checked Then
                Dim mListView As New ListView
                ' A width of -1 makes the ListView size the single column to its contents.
                mListView.Columns.Add("Data", -1, HorizontalAlignment.Left)
                Dim liItem As ListViewItem
                Dim s As String
                For i As Integer = 0 To mListBox.Items.Count - 1
                    ' Items are written as their ToString text, so non-string items export however
                    ' they render.
                    s = mListBox.Items(i).ToString()
                    liItem = New ListViewItem(s, 0)
                    mListView.Items.Add(liItem)
                Next
                SaveListViewHTML(mListView, lfolder & Me.TextBoxFilnavn.Text)
            Else
                Dim mSaveListBoxToFile As New SaveListBoxToFile
                mSaveListBoxToFile.Save(lfolder & Me.TextBoxFilnavn.Text, mListBox, SaveListBoxToFile.Delimiter.Ingen)
            End If
            Me.Cursor = Cursors.Default
            ' The dialog closes after a save whichever format was used.
            Me.Close()
        Else
            MessageBox.Show(Me, "Der skal vælges en folder at gemme i", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    Private Sub SaveListViewHTML(ByVal plv As ListView, ByVal pFileName As String)
        Dim sa As New System.Text.StringBuilder
        Dim mListviewParser As New ListviewParser With {
            .SetProgramTitle = Application.ProductName
        }
        mListviewParser.SetListview(plv)
        sa.Append(mUserControlName + " " + vbCrLf)
        ' Appending "X" makes an empty or Nothing header equal "X", so the br line is added only
        ' when a header was given.
        If mHeaderText & "X" = "X" Then
        Else
            sa.Append("<br>" & mHeaderText)
        End If
        mListviewParser.SetDocTitle(sa.ToString)
        mListviewParser.SaveHTML(pFileName)
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' With no stored folder the user is asked for one straight away.
    ''' </summary>
    Private Sub FormGemListBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.TextBoxBrowseFolder.Text = "" Then
            BrowseToFolder()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the extension in step with CheckBoxHtml, .htm when checked and .txt otherwise.
    ''' </summary>
    Private Sub SetFileName()
        Dim lDatetime As String
        Dim lFiltype As String
        If Me.CheckBoxHtml.Checked Then
            lFiltype = ".htm"
        Else
            lFiltype = ".txt"
        End If
        If Me.TextBoxFilnavn.Text = "" Then
            lDatetime = DateFunctions.GetDateTimeYYMMDD_HHMMSEMS
            ' An empty name gets a generated one from the user control name and the current
            ' timestamp.
            Me.TextBoxFilnavn.Text = Me.mUserControlName & "_" & lDatetime & lFiltype
        Else
            Dim lOldFile As String = Me.TextBoxFilnavn.Text
            ' Only the last extension is replaced, e.g. data.v1.txt becomes data.v1.htm; a name
            ' without a dot just gains the extension.
            Dim mIndexCount As Integer = lOldFile.LastIndexOf(".")
            If mIndexCount <> -1 Then
                lOldFile = lOldFile.Substring(0, mIndexCount)
            End If
            Me.TextBoxFilnavn.Text = lOldFile & lFiltype
        End If
    End Sub

    Private Sub CheckBoxHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxHtml.Click
        SetFileName()
    End Sub
End Class
