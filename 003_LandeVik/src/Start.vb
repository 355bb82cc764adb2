''' <summary>
''' The program's start: the installation's keys (FormInit the first time), the login (FormLogin),
''' then the main window.
''' </summary>
Module Start

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        ' The central server's name may be set in inifile.ini; the built-in name stays otherwise.
        Dim lServer As String = glbNewIniFile.GetValueBySectionAndKey(glbGeneralSection, "SQLSERVER")
        If lServer <> "" Then LANDEVIK_DATASOURCE = lServer
        glbVersion = Application.ProductVersion

        If Not InitOK() Then Exit Sub
        glbSBS_KLIENT_HASHCODE = Application.UserAppDataRegistry.GetValue("SBS KLIENT HASHCODE").ToString

        ' Cancel ends the program.
        Using lLogin As New FormLogin
            If lLogin.ShowDialog() <> DialogResult.OK Then Exit Sub
        End Using

        Application.Run(New frmMain)
    End Sub

    ''' <summary>True when the keys FormInit writes are there, after asking for them if they were not.</summary>
    Private Function InitOK() As Boolean
        For Each lKey As String In {"SBS KLIENT HASHCODE", "SBS MASTER IP", "SBS PORTNR", "INIKEY"}
            If Application.UserAppDataRegistry.GetValue(lKey) Is Nothing Then
                Dim lInit As New FormInit
                lInit.ShowDialog()
                Return lInit.InitOK
            End If
        Next
        Return True
    End Function

End Module
