Imports Sydalor.Util.Data

''' <summary>A menu item an installation (KlientHash) has, with its menu (central database).</summary>
Public Class VIEWBaseMenuPunktAdgang
    Public KlientHash As String = ""
    Public Menu_ID As Long
    Public Menu As String = ""
    Public MenuPunkt_ID As Long
    Public MenuTekst As String = ""

    ''' <summary>
    ''' Runs one query on the view with pWhere appended verbatim after WHERE, then maps each row by
    ''' column position. The SELECT column order must match indexes 0 to 4 below. No rows gives an
    ''' empty list.
    ''' </summary>
    Public Shared Function HentAlle(ByVal pWhere As String) As ArrayList
        Dim ds As New DataSet
        SolBase.GetInstance.FillDataSet("SELECT KlientHash,Menu_ID,Menu,MenuPunkt_ID,MenuTekst FROM VIEWBaseMenuPunktAdgang WHERE " & pWhere, ds, "VIEWBaseMenuPunktAdgang", True)
        Dim lList As New ArrayList
        For Each r As DataRow In ds.Tables("VIEWBaseMenuPunktAdgang").Rows
            Dim v As New VIEWBaseMenuPunktAdgang
            ' Each column must be non-null, since a DBNull value cannot convert to String or Long.
            v.KlientHash = r(0)
            v.Menu_ID = r(1)
            v.Menu = r(2)
            v.MenuPunkt_ID = r(3)
            v.MenuTekst = r(4)
            lList.Add(v)
        Next
        Return lList
    End Function
End Class
