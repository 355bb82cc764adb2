' Lets a user pick a person (Bruger) and attach or remove alarm types for that person, who is
' warned if no mobile number is set for SMS. ChangeMaster runs Init, which fills the person and
' alarm-type combos. Choosing a person loads that person's alarm-type rows into both the list box
' and the cached mALVIEWAlarmTypeMobil. The add and delete buttons check the selections, use the
' cache to test for a duplicate or a missing link, save or delete an AlarmMobil record, and then
' reload the list. The person, alarm type and cache are shared state set by the selection
' handlers.
Imports Sydalor.Util.DataLayer
Imports System.Text

Namespace UserControls
Public Class UserControlAlarmTypeMobil
    Implements MainUserinterface

    ''' <summary>
    ''' Set only by the person combo handler, in the same step that fills mALVIEWAlarmTypeMobil, so
    ''' whenever this is not Nothing the cache holds that person's rows.
    ''' </summary>
    Private mBruger As Bruger
    Private mAlarmType As AlarmType
    ''' <summary>
    ''' Rows for the current person, read by ExistsVIEWAlarmTypeMobil; it is rebuilt after every
    ''' save or delete so duplicate checks see the latest rows.
    ''' </summary>
    Private mALVIEWAlarmTypeMobil As ArrayList
    Private mainInt As MainFormInterface
    ''' <summary>
    ''' Together with lastChange this holds the arguments of the last ChangeMaster call; any first
    ''' call other than master "" with changeAt -1 triggers Init.
    ''' </summary>
    Private currentMaster As String = ""
    Private lastChange As Long = -1

    Public Sub New(ByVal mi As MainFormInterface)
        ' The combos stay empty here; they are filled only when ChangeMaster calls Init.
        mainInt = mi
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        Dim aValue As Boolean = Visible
    End Sub

    '------------------------------------------------------------------
    ' Hopper tilbage til siden
    '------------------------------------------------------------------
    Private Sub PictureBoxClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBoxClose.Click
        Call mainInt.ShowNavigationInRightPanel()
    End Sub

    ''' <summary>
    ''' Reloads both combos but leaves mBruger, mAlarmType and the cache as they were.
    ''' </summary>
    Private Sub Init()
        Call FillBrugerSelectBox()
        Call FillAlarmTypeComboBox()
    End Sub

    Private Sub FillBrugerSelectBox()
        Dim bl As New List(Of Bruger)
        bl = Bruger.HentAlle
        Me.ComboBoxBrugerNavn.Items.Clear()
        For Each b As Bruger In bl
            Me.ComboBoxBrugerNavn.Items.Add(b)
        Next
    End Sub

    Private Sub FillAlarmTypeComboBox()
        Dim al As New ArrayList
        ' The condition "1 = 1" is always true, so it filters out no alarm type.
        al = AlarmType.HentAlle("1 = 1", 0)
        Me.ComboBoxAlarmType.Items.Clear()
        For Each a As AlarmType In al
            Me.ComboBoxAlarmType.Items.Add(a)
        Next
    End Sub

    Private Sub ComboBoxBrugerNavn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBrugerNavn.SelectedIndexChanged
        If Me.ComboBoxBrugerNavn.SelectedIndex >= 0 Then
            mBruger = Me.ComboBoxBrugerNavn.Items(Me.ComboBoxBrugerNavn.SelectedIndex)
            ' Filling the list also clears the alarm-type selection, so a newly chosen person
            ' starts with no alarm type.
            Call FillListBoxVIEWAlarmTypeMobil()
            Me.TextBoxMobil.Text = mBruger.Mobil
        End If
    End Sub

    Private Sub ComboBoxAlarmType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxAlarmType.SelectedIndexChanged
        If Me.ComboBoxAlarmType.SelectedIndex >= 0 Then
            mAlarmType = Me.ComboBoxAlarmType.Items(Me.ComboBoxAlarmType.SelectedIndex)
            Me.TextBoxDescription.Text = mAlarmType.Description
        End If
    End Sub

    Private Sub FillListBoxVIEWAlarmTypeMobil()
        Me.ListBoxVIEWAlarmTypeMobil.Items.Clear()
        ' The person's numeric ID is joined into the condition; ID 7 gives "Bruger_ID = 7".
        mALVIEWAlarmTypeMobil = VIEWAlarmTypeMobil.HentAlle("Bruger_ID = " & mBruger.ID, 0)
        For Each vatm As VIEWAlarmTypeMobil In mALVIEWAlarmTypeMobil
            ' Only the Alarm text is shown; the list-box handler maps it back to a combo item by
            ' comparing this text.
            Me.ListBoxVIEWAlarmTypeMobil.Items.Add(vatm.Alarm)
        Next
        Me.ListBoxVIEWAlarmTypeMobil.SelectedIndex = -1
        ' The combo handler ignores index -1, so mAlarmType is cleared here together with the
        ' combo.
        Me.ComboBoxAlarmType.SelectedIndex = -1
        mAlarmType = Nothing
        Me.ComboBoxAlarmType.Text = ""
        Me.TextBoxDescription.Text = ""
    End Sub

    Private Sub ButtonVagtplanAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVagtplanAdd.Click
        ' Er bruger valgt
        If mBruger Is Nothing Then
            MessageBox.Show("Bruger skal vælges", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Er bruger mobil tom
        If Me.TextBoxMobil.Text.Trim(" ") = "" Then
            MessageBox.Show("Husk at indtaste mobilnr i menupunktet Brugere ellere kan der ikke sendes SMS til " & mBruger.Navn, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
        ' Er alarmType valgt
        If mAlarmType Is Nothing Then
            MessageBox.Show("AlarmType skal vælges", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Er vatm korrekt
        If ExistsVIEWAlarmTypeMobil() Then
            MessageBox.Show("Bruger har allerede denne alarmType", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Both date arguments are given the current time.
        Dim am As New AlarmMobil(mAlarmType.ID, mBruger.ID, Now, Now)
        If Not am.Gem Then
            MessageBox.Show("Fejl i gem", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Rebuilds the cache so the new link counts in the next duplicate check.
        Call FillListBoxVIEWAlarmTypeMobil()
    End Sub

    Private Function ExistsVIEWAlarmTypeMobil() As Boolean
        Dim exists As Boolean = False
        For Each vatm As VIEWAlarmTypeMobil In mALVIEWAlarmTypeMobil
            ' Example: the cache holds rows with AlarmType_ID 3 and 5 and alarm type 5 is
            ' selected, so the loop stops at that row and returns True.
            If vatm.Bruger_ID = mBruger.ID And vatm.AlarmType_ID = mAlarmType.ID Then
                exists = True
                Exit For
            End If
        Next
        Return exists
    End Function


    Private Sub ButtonVagtplanDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVagtplanDelete.Click
        ' Er bruger valgt
        If mBruger Is Nothing Then
            MessageBox.Show("Bruger skal vælges", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Er alarmType valgt
        If mAlarmType Is Nothing Then
            MessageBox.Show("AlarmType skal vælges", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        ' Er vatm korrekt
        If Not ExistsVIEWAlarmTypeMobil() Then
            MessageBox.Show("Bruger har ikke denne alarmType", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim sb As New StringBuilder
        ' Builds a two-part condition, such as the AlarmType_ID name followed by " = 5 AND " and
        ' the BRUGER_ID name followed by " = 7".
        sb.Append(AlarmMobil.Variable.AlarmType_ID.ToString & " = " & mAlarmType.ID)
        sb.Append(" AND ")
        sb.Append(AlarmMobil.Variable.BRUGER_ID.ToString & " = " & mBruger.ID)
        Dim al As ArrayList = AlarmMobil.HentAlle(sb.ToString, 0)
        ' Er record entydig
        If al.Count <> 1 Then
            MessageBox.Show("Fejl i find slet", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Dim am As AlarmMobil = CType(al(0), AlarmMobil)
        If Not am.Slet Then
            MessageBox.Show("Fejl i slet", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
        Call FillListBoxVIEWAlarmTypeMobil()
    End Sub

    Private Sub ListBoxVIEWAlarmTypeMobil_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxVIEWAlarmTypeMobil.SelectedIndexChanged
        If Me.ListBoxVIEWAlarmTypeMobil.SelectedIndex >= 0 Then
            ' The loop does not exit on a match, so if several alarm types share this text, the
            ' last one wins.
            Dim aType As String = Me.ListBoxVIEWAlarmTypeMobil.Items(Me.ListBoxVIEWAlarmTypeMobil.SelectedIndex).ToString
            For Each at As AlarmType In Me.ComboBoxAlarmType.Items
                If aType = at.Alarm Then
                    Me.ComboBoxAlarmType.SelectedItem = at
                    ' mAlarmType and the description are set here directly, so they are correct
                    ' whether or not the combo handler also runs.
                    mAlarmType = at
                    Me.TextBoxDescription.Text = mAlarmType.Description
                End If
            Next
        End If
    End Sub

    Public Function ChangeMaster(master As String, changeAt As Long) As UserControl Implements MainUserinterface.ChangeMaster
        ' Init runs if either value differs. Example: the stored changeAt is 9 and the call passes
        ' 10 with the same master, so the combos are reloaded.
        If Me.lastChange <> changeAt Or Me.currentMaster <> master Then
            Init()
        End If
        Me.lastChange = changeAt
        Me.currentMaster = master
        ' Returns the control itself so the caller can place it in its panel.
        Return Me
    End Function
End Class
End Namespace
