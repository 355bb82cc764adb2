''' <summary>
''' Offers a dialog for saving a ListView's contents either as an HTML document or as a
''' semicolon-separated text file. The target folder is remembered per user-control name in an INI
''' section, loaded in the constructor and written back when the user browses to a different folder.
''' The file name is generated or re-extended whenever the format radio buttons change. When
''' SaveMyListView is set and HTML is chosen, no file is written: the full path is exposed through
''' SaveFilename and the dialog returns OK so the caller can do the saving.
''' </summary>
Public Class FormGemListView
    Private mUserControlName As String
    Private mSectionName As String = "SavePathListView"
    Private mListView As ListView
    Private mHeaderText As String
    Private mSaveMyListView As Boolean
    Private mSaveFilename As String
    Private m_sMessage As String = ""

    Public Sub New(ByVal pUserControlName As String, ByVal plistView As ListView, Optional pHeaderText As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mListView = plistView
        mUserControlName = pUserControlName
        mHeaderText = pHeaderText
        ' The saved folder is looked up under the control name passed in, so each caller keeps its
        ' own folder.
        Me.TextBoxBrowseFolder.Text = glbNewIniFile.GetValueBySectionAndKey(mSectionName, mUserControlName)
        ' Tag holds the last known folder, so a later empty or unchanged selection can be
        ' detected.
        Me.TextBoxBrowseFolder.Tag = Me.TextBoxBrowseFolder.Text
    End Sub
    ''' <summary>
    ''' When true and the HTML format is chosen, ButtonSave_Click only records SaveFilename instead
    ''' of writing the file.
    ''' </summary>
    Public Property SaveMyListView As Boolean
        Get
            Return mSaveMyListView
        End Get
        Set(value As Boolean)
            mSaveMyListView = value

        End Set
    End Property
    ''' <summary>
    ''' This is empty unless the delegated HTML case was taken.
    ''' </summary>
    Public ReadOnly Property SaveFilename As String
        Get
            Return mSaveFilename
        End Get
    End Property
    Private Sub ButtonBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBrowseFolder.Click
        BrowseToFolder()
    End Sub

    Private Sub BrowseToFolder()
        Try
            folderBrowserDlg.ShowNewFolderButton = True
            folderBrowserDlg.RootFolder = Environment.SpecialFolder.Desktop
            folderBrowserDlg.SelectedPath = Me.TextBoxBrowseFolder.Text
        Catch ex As Exception

            MessageBox.Show(Me, "GemListView BrowseToFolder" & vbCrLf & ex.Message, "Fejl init søg mappe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Snapshot before the dialog so the restore and change checks below compare against the
        ' pre-dialog folder.
        Me.TextBoxBrowseFolder.Tag = Me.TextBoxBrowseFolder.Text
        Try
            'Hvis der vælges en anden mappe skal den gemmes
            If folderBrowserDlg.ShowDialog() = DialogResult.OK Then
                Me.TextBoxBrowseFolder.Text = folderBrowserDlg.SelectedPath

                ' An empty selected path falls back to the previous folder rather than storing an
                ' empty path.
                If Me.TextBoxBrowseFolder.Text = "" Then
                    Me.TextBoxBrowseFolder.Text = CType(Me.TextBoxBrowseFolder.Tag, String)
                End If

                glbNewIniFile.AddSection(mSectionName)
                glbNewIniFile.AddKey(mUserControlName, Me.TextBoxBrowseFolder.Text, mSectionName)
                ' The key is always updated in memory, but the INI file is only written to disk
                ' when the folder actually changed.
                If Me.TextBoxBrowseFolder.Text <> TextBoxBrowseFolder.Tag Then
                    glbNewIniFile.Save()
                End If
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(Me, "GemListView BrowseToFolder" & vbCrLf & ex.Message, "Fejl åben mappe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click

        ' Slashes become underscores so the name cannot point into a subfolder, e.g. "a/b.htm" in
        ' folder "C:\Data" yields "C:\Data\a_b.htm".
        TextBoxFilnavn.Text = TextBoxFilnavn.Text.Replace("/", "_")
        TextBoxFilnavn.Text = TextBoxFilnavn.Text.Replace("\", "_")
        If Me.TextBoxBrowseFolder.Text <> "" And TextBoxFilnavn.Text <> "" Then
            Dim mFilename As String = Me.TextBoxBrowseFolder.Text
            If Not mFilename.EndsWith("\") Then
                mFilename = mFilename & "\"
            End If
            Me.Cursor = Cursors.WaitCursor
            If RadioButtonHtml.Checked Then
                ' In this case the path is only handed back to the caller; no file is written
                ' here.
                If mSaveMyListView Then
                    mSaveFilename = mFilename & TextBoxFilnavn.Text
                Else
                    Save(mListView, mFilename & TextBoxFilnavn.Text)
                    mSaveFilename = ""
                End If
            Else
                Dim objlistView As New SaveListViewToFile
                objlistView.Save(mFilename & TextBoxFilnavn.Text, mListView, SaveListViewToFile.Delimiter.Seminkolon)
                mSaveFilename = ""
                ' Clearing the flag here means the text export never returns DialogResult.OK.
                mSaveMyListView = False
            End If

            Me.Cursor = Cursors.Default
            If mSaveMyListView Then
                DialogResult = DialogResult.OK
            End If
            Me.Close()
        Else
            System.Windows.Forms.MessageBox.Show(Me, "Der skal vælges en folder at gemme i", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub
    Private Sub Save(ByVal plv As ListView, ByVal pFileName As String)
        Dim sEmlDoc As New System.Text.StringBuilder
        Dim m_ListviewParse As New ListviewParser
        m_ListviewParse.SetProgramTitle = Application.ProductName
        m_ListviewParse.SetListview(plv)

        ' Appending "X" makes both an empty and a Nothing header compare equal to "X", so this
        ' branch runs only for real header text.
        If mHeaderText & "X" <> "X" Then
            sEmlDoc.Append("<br>" & mHeaderText)
        Else
            ' Without a header, the control name becomes the document title.
            sEmlDoc.Append(mUserControlName & " " & vbCrLf)
        End If

        m_ListviewParse.SetDocTitle(sEmlDoc.ToString)

        m_ListviewParse.SaveHTML(pFileName)
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormGemListView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With no remembered folder, the folder browser opens immediately when the form loads.
        If TextBoxBrowseFolder.Text = "" Then
            BrowseToFolder()
        End If
        SetFileName()
    End Sub

    Private Sub SetFileName()
        Dim mExtension As String
        Dim mDateTime As String

        If RadioButtonHtml.Checked Then
            mExtension = ".htm"
        Else
            mExtension = ".txt"
        End If

        ' An empty box gets a generated name from the control name plus a timestamp; otherwise
        ' only the extension is swapped.
        If TextBoxFilnavn.Text = "" Then
            mDateTime = Sydalor.Util.Functions.DateFunctions.GetDateTimeYYMMDD_HHMMSEMS()
            Me.TextBoxFilnavn.Text = mUserControlName & "_" & mDateTime & mExtension
        Else
            Dim sName As String = Me.TextBoxFilnavn.Text
            ' Only the text after the last dot is replaced, so "Liste.htm" becomes "Liste.txt",
            ' while "Liste" simply gains ".txt".
            Dim nPos As Integer = sName.LastIndexOf(".")
            If nPos <> -1 Then
                sName = sName.Substring(0, nPos)
            End If
            Me.TextBoxFilnavn.Text = sName & mExtension
        End If
    End Sub

    ''' <summary>
    ''' Re-running SetFileName keeps the extension in step with the selected format.
    ''' </summary>
    Private Sub RadioButtonHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonHtml.Click
        SetFileName()
    End Sub

    Private Sub RadioButtonSemikolon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSemikolon.Click
        SetFileName()
    End Sub
End Class
