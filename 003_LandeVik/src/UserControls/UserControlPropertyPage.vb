' Shows and edits the properties of one tree node in a panel with two stacked group boxes: master
' data and remarks. The host calls ChangeMaster, which runs Init when the master or change counter
' differs. Init lays the two boxes over each other and makes master data the visible one.
' SetValues keeps the node and fills only the box that mVisiblePropertyTabPage marks as visible,
' and ShowTabPage switches between the boxes. The save buttons write into the global glbTN rather
' than the stored node, then persist it through CTreeView.SaveNodeToDb.
Option Explicit On

Imports System
Imports System.Drawing

Imports System.Windows.Forms
Imports System.Windows.Forms.CheckState
Imports System.IO


Namespace UserControls
Public Class UserControlPropertyPage
    Implements MainUserinterface


    ''' <summary>
    ''' The group box currently shown. SetValues compares against it to decide which fields to fill,
    ''' and it stays Nothing until Init or ShowTabPage sets it.
    ''' </summary>
    Private mVisiblePropertyTabPage As GroupBox

    ''' <summary>
    ''' The node from the last SetValues call. BemaerkningInit dereferences it, so SetValues must
    ''' run before the remarks button is clicked.
    ''' </summary>
    Dim mTreeNoteInterface As TreeNoteInterface

    Dim mainInt As MainFormInterface
    ''' <summary>
    ''' Stores the host interface, which the close button and the background-image button use later.
    ''' </summary>
    Sub New(mi As MainFormInterface)

        mainInt = mi

        InitializeComponent()

    End Sub

    Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        Dim b As Boolean = Visible
    End Sub


    ''' <summary>
    ''' Only the visible box is filled. A hidden box is filled when its button is clicked, using the
    ''' stored node. The parameter is ByRef but is only read.
    ''' </summary>
    Public Sub SetValues(ByRef pTn As TreeNoteInterface)

        mTreeNoteInterface = pTn

        SetText(pTn.FullPath)


        If GroupBoxStamdata Is mVisiblePropertyTabPage Then


            ' Tag.ToString requires the node to have a non-null Tag.
            TextBoxID.Text = pTn.Tag.ToString()
            TextBoxShortName.Text = pTn.ShortName
            TextBoxImagePath.Text = pTn.ImagePath
            TextBoxIconPath.Text = pTn.IconPath
            TextBoxImageCordX.Text = pTn.ImageCordX.ToString
            TextBoxImageCordY.Text = pTn.ImageCordY.ToString
            TextBoxDevice_ID.Text = pTn.Device_ID.ToString()
            TextBoxItemType.Text = pTn.ItemType
            CheckBoxActive.Checked = pTn.Active

        End If
        If GroupBoxBemaerkninger Is mVisiblePropertyTabPage Then

            BemaerkningInit()
        End If

    End Sub

    Private Sub SetText(ByRef pText As String)
        GroupBoxPropertypage.Text = "Egenskaber " + pText
    End Sub

    Private Sub PictureBoxClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBoxClose.Click
        mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Resets the panel: the header gets the selected device name, and master data becomes the
    ''' visible box. The box leaves a 20 px width margin and 10 px below. Remarks copies its
    ''' location, size and anchor, so switching only toggles visibility.
    ''' </summary>
    Private Sub Init()
        Dim ctv As New CTreeView()
        SetText(ctv.getSelectedDeviceName())

        With GroupBoxStamdata
            .Width = GroupBoxPropertypage.Width - 20
            .Height = GroupBoxPropertypage.Height - GroupBoxStamdata.Top - 10
            .Visible = True

        End With
        mVisiblePropertyTabPage = GroupBoxStamdata

        With GroupBoxBemaerkninger
            .Location = GroupBoxStamdata.Location
            .Size = GroupBoxStamdata.Size
            .Anchor = GroupBoxStamdata.Anchor
            .Visible = False
        End With

    End Sub

#Region "GroupBoxStamdata"

    Private Sub ButtonStamdata_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonStamdata.Click
        ShowTabPage(GroupBoxStamdata)
        ' Switching boxes does not fill fields, so the stored node is reapplied here.
        If Not mTreeNoteInterface Is Nothing Then SetValues(mTreeNoteInterface)
    End Sub

#End Region


#Region "GroupBoxBemaerkninger"

    ''' <summary>
    ''' Shows the remarks box first so that the data is written into the visible box.
    ''' </summary>
    Private Sub BemaerkningInit()
        ShowTabPage(GroupBoxBemaerkninger)
        TextBoxBemaerkninger.Text = mTreeNoteInterface.Comment
        TextBoxBemaerkningCreateDate.Text = mTreeNoteInterface.CreateDate.ToString()
    End Sub

    Private Sub ButtonBemaerkninger_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonBemaerkninger.Click
        BemaerkningInit()
    End Sub

#End Region


    ''' <summary>
    ''' Shows the given box and hides the previous one only when their captions differ. Passing the
    ''' already visible box keeps it shown. Nothing is ignored.
    ''' </summary>
    Private Sub ShowTabPage(ByRef pGroupbox As GroupBox)
        If Not pGroupbox Is Nothing Then
            pGroupbox.Visible = True

            If Not mVisiblePropertyTabPage Is Nothing Then
                If pGroupbox.Text <> mVisiblePropertyTabPage.Text Then
                    mVisiblePropertyTabPage.Visible = False
                End If
            End If
            mVisiblePropertyTabPage = pGroupbox
        End If

    End Sub


#Region " GroupBoxStamdata "

    Private Sub ButtonChangeIconBilled_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonChangeIconBilled.Click

        Iconbillede()

    End Sub

    Private Sub ButtonImagePath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonImagePath.Click

        mainInt.Baggrundsbillede()

    End Sub

    ''' <summary>
    ''' Copies the editable master fields into glbTN. ID, coordinates, Device_ID and ItemType are
    ''' display only and are not written back. The short name also becomes the node's display Text.
    ''' glbNI is updated and then cleared, so a later save skips it until it is set again.
    ''' </summary>
    Private Sub ButtonStamdataSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonStamdataSave.Click

        Dim pTn As TreeNoteInterface = glbTN
        pTn.IconPath = TextBoxIconPath.Text

        pTn.ShortName = TextBoxShortName.Text
        pTn.Text = TextBoxShortName.Text
        pTn.Active = CheckBoxActive.Checked


        pTn.ImagePath = TextBoxImagePath.Text

        If Not (glbNI Is Nothing) Then
            glbNI.ShortText = TextBoxShortName.Text

        End If
        glbNI = Nothing

        Dim cTv As New CTreeView()
        cTv.SaveNodeToDb(glbTN, 9999)

    End Sub


    ''' <summary>
    ''' The stream is opened only to confirm that the chosen jpg can be read. Finally closes it even
    ''' when copying or loading throws.
    ''' </summary>
    Private Sub Iconbillede()

        Dim myStream As Stream
        Dim ifd As New OpenFileDialog()
        ifd.InitialDirectory = "c:\"
        ifd.Filter = "jpg files (*.jpg)|*.jpg"
        ifd.FilterIndex = 1
        ifd.RestoreDirectory = True
        If ifd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            myStream = ifd.OpenFile
            If Not (myStream Is Nothing) Then
                Try
                    Dim image As String = ifd.FileName

                    Dim newImage As String = CopyIconBillede(image)

                    If Not String.IsNullOrEmpty(newImage) Then
                        ChangeIconBillede(newImage)
                    Else

                        MessageBox.Show(Me, "Der opstod en fejl ved kopiering af nyt billede. Prøv igen.", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    End If

                Finally
                    myStream.Close()
                End Try
            End If
        End If

    End Sub


    ''' <summary>
    ''' Copies the file into glbPathToIcons, creating the folder if needed. The path is joined by
    ''' plain concatenation, so the folder value must end with a separator. If a file with that name
    ''' exists and the user answers Yes, the existing file is reused without copying. If the user
    ''' answers No, the new name entered overwrites any file of that name. A blank or unchanged name
    ''' returns "", so the caller also shows its copy error. Nothing is returned if the target is
    ''' still missing.
    ''' </summary>
    Private Function CopyIconBillede(ByVal pFilePath As String) As String

        Dim toImageRef As String = glbPathToIcons
        If Not Directory.Exists(toImageRef) Then Directory.CreateDirectory(toImageRef)  ''Create FOLDER IF Not EXIST
        Dim name As String
        name = Path.GetFileName(pFilePath) '' Extract Name
        If File.Exists(toImageRef & name) Then
            If MessageBox.Show(Me, "Der findes allerede en fil med dette navn '" & name & "'. Brug eksisterende?" _
                        , "Advarsel", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                Dim newName As String
                newName = InputBox("Indtast nyt navn", "Nyt navn til fil", name)
                If newName = "" Or newName = name Then
                    MsgBox("Ingen ændring foretaget", MsgBoxStyle.OkOnly, "Information")
                    Return ""
                End If
                name = newName
                File.Copy(pFilePath, toImageRef & name, True)
            End If
        Else
            File.Copy(pFilePath, toImageRef & name, True)
        End If

        If File.Exists(toImageRef & name) Then
            Return toImageRef & name
        Else
            Return Nothing
        End If

    End Function
    ''' <param name="pImage">FULLPATH including filename</param>
    Private Sub ChangeIconBillede(ByVal pImage As String)

        ' Loading the file with Image.FromFile validates it, since an unsupported format raises
        ' OutOfMemoryException. Disposing right away releases the file lock.
        If File.Exists(pImage) Then
            Dim img As Image
            Try
                img = Image.FromFile(pImage) 'Loads picture into temp memory
            Catch ex As OutOfMemoryException
                MessageBox.Show(Me, "Filen er ikke et gyldigt billede.", "Fejl", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Return
            End Try
            img.Dispose()
            'Replace to the new Image for the skin picture 
            Dim name As String = Path.GetFileName(pImage) '' Extract Name

            ' Only the file name is stored, so the icon is resolved relative to the icon folder.
            ' glbTN changes now, but it is persisted only by the master-data save.
            glbTN.IconPath = name
            TextBoxIconPath.Text = name

        End If


    End Sub

    Private Sub ButtonDeleteImagePath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDeleteImagePath.Click
        ' Clears only the text box. The node's ImagePath becomes empty when master data is saved.
        If MessageBox.Show(Me, "Slet " & TextBoxImagePath.Text & " ?", "Spørgsmål", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

            TextBoxImagePath.Text = ""

        End If

    End Sub

    Private Sub ButtonDeleteIconBilled_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonDeleteIconBilled.Click
        ' Clears only the text box. glbTN.IconPath keeps its old value until master data is saved,
        ' which then copies the empty box in.
        If MessageBox.Show(Me, "Slet " & TextBoxIconPath.Text & " ?", "Spørgsmål", _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

            TextBoxIconPath.Text = ""

        End If
    End Sub

#End Region

#Region " GroupBoxBemaerkninger "

    ''' <summary>
    ''' Writes only Comment into glbTN. Other edited fields that have not been saved are persisted
    ''' as well, because glbTN is shared.
    ''' </summary>
    Private Sub ButtonBemaerkningerSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonBemaerkningerSave.Click

        glbTN.Comment = TextBoxBemaerkninger.Text

        Dim cTv As New CTreeView()
        cTv.SaveNodeToDb(glbTN, 9999)

    End Sub

#End Region

    ''' <summary>
    ''' With lastChange at -1 and an empty master, the first ChangeMaster call with a real master or
    ''' any other counter runs Init.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1

    ''' <summary>
    ''' Init runs if either the counter or the master differs from the last call. Both are then
    ''' recorded and the control returns itself for the host to display. For example, calls with
    ''' ("A",5) then ("A",5) run Init once, and a following ("A",6) runs it again.
    ''' </summary>
    Public Function ChangeMaster(master As String, changeAt As Long) As System.Windows.Forms.UserControl Implements MainUserinterface.ChangeMaster
        If (Me.lastChange <> changeAt) Or currentMaster <> master Then
            'draw here.
            Init()

        End If
        lastChange = changeAt
        currentMaster = master
        Return Me
    End Function
End Class
End Namespace
