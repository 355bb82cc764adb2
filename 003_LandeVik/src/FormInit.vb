''' <summary>
''' Dialog that edits four connection settings (hash code, master IP, port number and ini key) kept
''' in the per-user application registry. On load it fills the text boxes from stored values, and on
''' save it checks that every field is filled and the port is in range before writing them back.
''' Both buttons set mInitOK and dispose the form, so the caller reads InitOK afterwards to learn
''' whether the values were saved.
''' </summary>
Public Class FormInit

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Cancel reports failure even if earlier values exist in the registry.
        mInitOK = False
        Me.Dispose()
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim lInput As Boolean = True
        Dim lPort As Integer
        'Se om der er indtastet alle felter
        If (TextBoxHashKode.Text.Length = 0 Or
            TextBoxSBSDatakommMasterIP.Text.Length = 0 Or
            TextBoxPortnr.Text.Length = 0 Or
            TextBoxInikey.Text.Length = 0) Then
            MessageBox.Show(Me, "Alle felter skal udfyldes",
                    "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            lInput = False
        Else
            'Se om der er indtastet et gyldigt portnummer
            Integer.TryParse(TextBoxPortnr.Text, lPort)
            ' A non-numeric entry makes TryParse leave lPort at 0, so it fails here too; for
            ' example "abc" gives 0 and "70000" is above 65535, and both are rejected.
            If lPort < 2000 Or lPort > 65535 Then
                MessageBox.Show(Me, "Portnummer skal være et heltal mellem 2000 og 65535",
                "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                lInput = False
            End If
        End If
        If lInput = True Then
            ' Gem værdierne i registry/user app data
            Application.UserAppDataRegistry.SetValue("SBS KLIENT HASHCODE", TextBoxHashKode.Text)
            Application.UserAppDataRegistry.SetValue("SBS MASTER IP", TextBoxSBSDatakommMasterIP.Text)
            ' The port is stored as the typed text, not as the parsed integer.
            Application.UserAppDataRegistry.SetValue("SBS PORTNR", TextBoxPortnr.Text)
            Application.UserAppDataRegistry.SetValue("INIKEY", TextBoxInikey.Text)
            mInitOK = True
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Defaults to False, so closing the window without either button reports failure.
    ''' </summary>
    Private mInitOK As Boolean
    ''' <summary>
    ''' True hvis initialisering kørt OK
    ''' </summary>
    Public ReadOnly Property InitOK() As Boolean
        Get
            Return mInitOK
        End Get
    End Property

    Private Sub FormInit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A missing registry value comes back as Nothing, and ToString then throws, so the
            ' catch leaves the field empty.
            TextBoxHashKode.Text = Application.UserAppDataRegistry.GetValue("SBS KLIENT HASHCODE").ToString
        Catch ex As Exception
            TextBoxHashKode.Text = ""
        End Try
        Try
            TextBoxSBSDatakommMasterIP.Text = Application.UserAppDataRegistry.GetValue("SBS MASTER IP").ToString
        Catch ex As Exception
            TextBoxSBSDatakommMasterIP.Text = ""
        End Try
        Try
            TextBoxPortnr.Text = Application.UserAppDataRegistry.GetValue("SBS PORTNR").ToString
        Catch ex As Exception
            TextBoxPortnr.Text = ""
        End Try
        Try
            ' Unlike the other three, this value is assigned without ToString.
            TextBoxInikey.Text = Application.UserAppDataRegistry.GetValue("INIKEY")
        Catch ex As Exception
            TextBoxInikey.Text = ""
        End Try
    End Sub

End Class
