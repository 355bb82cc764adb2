Imports Xunit

' The program keeps one database connection and its settings in globals, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The program's globals as the start sets them for the seeded installation.</summary>
Module Program
    Public Sub LogIn()
        LANDEVIK_DATASOURCE = "127.0.0.1"
        CUSTOMER_DATASOURCE = "127.0.0.1"
        CUSTOMER_INITIALCATALOG = "LANDEVIK_KUNDE"
        CUSTOMER_USERID = "landevik"
        CUSTOMER_PASSWORD = "landevik"
        Assert.True(OpenDBCustomer())
        glbUserLogedOn = Sydalor.Util.DataLayer.Bruger.HentFraBrugerNavnAdgangskode("admin", "admin")
    End Sub

    ''' <summary>Logs in through FormLogin with the installation's keys, as the start does; message boxes are answered.</summary>
    Public Function FormLoginResult(ByVal pBruger As String, ByVal pAdgangskode As String) As DialogResult
        LANDEVIK_DATASOURCE = "127.0.0.1"
        Application.UserAppDataRegistry.SetValue("INIKEY", "1234")
        glbSBS_KLIENT_HASHCODE = "LANDEVIK-DEMO"
        Using login As New FormLogin
            login.Show()
            login.TextBoxBrugernavn.Text = pBruger
            login.TextBoxAdgangskode.Text = pAdgangskode
            Using svar As New Timer With {.Interval = 200}
                AddHandler svar.Tick, Sub() LukBeskeder()
                svar.Start()
                login.ButtonOK.PerformClick()
            End Using
            Return login.DialogResult
        End Using
    End Function

    Private mFilSvar As Timer

    ''' <summary>Answers the next file dialog with a path, as a user types it and presses Open or Save.</summary>
    Public Sub SvarFilDialog(ByVal pSti As String)
        ' A dialog a failed test left unanswered does not take the next test's answer.
        If mFilSvar IsNot Nothing Then mFilSvar.Dispose()
        Dim svar As New Timer With {.Interval = 200}
        mFilSvar = svar
        AddHandler svar.Tick, Sub()
                                  For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                      Dim navn = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                      Dim knap = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                                      If navn Is Nothing OrElse knap Is Nothing Then Continue For
                                      svar.Dispose()
                                      navn.Text = pSti
                                      knap.PerformClick()
                                  Next
                              End Sub
        svar.Start()
    End Sub

    ''' <summary>Runs a statement on the customer catalog, as the machines' own rows get there.</summary>
    Public Function Koer(ByVal pSql As String) As Object
        Using cn As New SqlClient.SqlConnection("data source=127.0.0.1;initial catalog=LANDEVIK_KUNDE;user id=landevik;password=landevik"),
              cmd As New SqlClient.SqlCommand(pSql, cn)
            cn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Chooses a menu item of the main window whose dialog the user then works in.</summary>
    Public Sub IDialog(Of T As Form)(ByVal pMain As frmMain, ByVal pMenu As HeaderClass.HeaderMenu, ByVal pPunkt As String, ByVal pArbejde As Action(Of T))
        Dim fejl As Exception = Nothing
        Dim svar As New Timer With {.Interval = 200}
        AddHandler svar.Tick, Sub()
                                  Dim dialog As T = Application.OpenForms.OfType(Of T).FirstOrDefault()
                                  If dialog Is Nothing Then Return
                                  svar.Dispose()
                                  Try
                                      pArbejde(dialog)
                                  Catch ex As Exception
                                      fejl = ex
                                  Finally
                                      dialog.Close()
                                  End Try
                              End Sub
        svar.Start()
        pMain.MenuPunkt_Click(pMain.Menuer(pMenu).MenuItems.Cast(Of MenuItem).First(Function(m) m.Text = pPunkt), EventArgs.Empty)
        If fejl IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fejl).Throw()
    End Sub

    ''' <summary>Does the work, answering each message box it shows with OK, as the user does.</summary>
    Public Sub SvarOK(ByVal pArbejde As Action)
        Using svar As New Timer With {.Interval = 200}
            AddHandler svar.Tick, Sub()
                                      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If f.GetType().Name.Contains("MessageBox") Then f.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                      Next
                                  End Sub
            svar.Start()
            pArbejde()
        End Using
    End Sub

    ''' <summary>A new folder under the temporary folder.</summary>
    Public Function NyMappe() As String
        Dim lMappe As String = IO.Path.Combine(IO.Path.GetTempPath(), "lv" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(lMappe)
        Return lMappe
    End Function

    Private Sub LukBeskeder()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.Contains("MessageBox") Then f.Close()
        Next
    End Sub

    Private mMain As frmMain

    ''' <summary>The main window of the seeded user, shown.</summary>
    Public Function Hovedvindue() As frmMain
        If mMain Is Nothing Then
            Assert.Equal(DialogResult.OK, FormLoginResult("admin", "admin"))
            mMain = New frmMain
            mMain.Show()
            Vent(Function() False, 1000)
        End If
        Return mMain
    End Function

    ''' <summary>Lets the window work until the condition holds or the time is up.</summary>
    Public Function Vent(ByVal pBetingelse As Func(Of Boolean), Optional ByVal pMs As Integer = 10000) As Boolean
        Dim slut As Date = Now.AddMilliseconds(pMs)
        Do Until pBetingelse() OrElse Now > slut
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return pBetingelse()
    End Function

    Private mUi As Control

    ''' <summary>
    ''' Runs a test's work on the one thread that owns the program's windows, as the program has one
    ''' UI thread; answers from the SBS master are handed to it.
    ''' </summary>
    Public Sub OnUi(ByVal pArbejde As Action)
        If mUi Is Nothing Then
            Dim klar As New Threading.ManualResetEvent(False)
            Dim fejlet As Exception = Nothing
            Dim ui As New Threading.Thread(Sub()
                                               Try
                                                   Dim lUi As New Control
                                                   lUi.CreateControl()
                                                   mUi = lUi
                                               Catch ex As Exception
                                                   fejlet = ex
                                               Finally
                                                   klar.Set()
                                               End Try
                                               If fejlet Is Nothing Then Application.Run()
                                           End Sub) With {.IsBackground = True}
            ui.SetApartmentState(Threading.ApartmentState.STA)
            ui.Start()
            klar.WaitOne()
            ' No display: the test fails instead of waiting for a window thread that never runs.
            If fejlet IsNot Nothing Then Throw fejlet
        End If
        Dim fejl As Exception = Nothing
        mUi.Invoke(Sub()
                       Try
                           pArbejde()
                       Catch ex As Exception
                           fejl = ex
                       End Try
                   End Sub)
        If fejl IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fejl).Throw()
    End Sub

    Public Function HoejrePanel(ByVal pMain As frmMain) As Control
        Return pMain.Controls.OfType(Of Panel).First(Function(p) p.Dock = DockStyle.Fill).Controls(0)
    End Function
End Module
