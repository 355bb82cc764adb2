''' <summary>
''' Lets the user edit a receipt layout: for each receipt line a text, a print flag, a size and a
''' color, plus a logo, a VAT percent and a CVR value. Load puts a ColRef on each color button's
''' Tag, then loads the saved "kvittering" settings into data and pushes them into the controls
''' through setData. The Tags must exist before setData runs, because setData and getData read and
''' write colors only through them. getData rebuilds the settings from the controls for Save, Test
''' and Export, and Import reloads data and refreshes the controls. The constructor's showReg flag
''' shows or hides the registration-number row, and Load restacks each column so no gap is left.
''' </summary>
Public Class FormKvittering

    ''' <summary>
    ''' Whether the registration-number row is shown; fixed for the form's lifetime and also used by
    ''' the test print.
    ''' </summary>
    Dim showReg As Boolean
    ''' <summary>
    ''' _master is the fallback receipt name used when the saved name is empty. Both fields are set
    ''' before InitializeComponent, so they are ready when Load runs.
    ''' </summary>
    Sub New(_master As String, pShowReg As Boolean)
        MyBase.New()
        master = _master
        showReg = pShowReg
        InitializeComponent()
    End Sub
    Private arrLabel As New List(Of Label)
    Private arrTB As New List(Of TextBox)
    Private arrCB As New List(Of CheckBox)
    Private arrNub As New List(Of NumericUpDown)
    Private arrbtn As New List(Of Button)
    Private arrLB As New List(Of Label)
    Private data As PrintKvitteringData
    Private master As String

    ''' <summary>
    ''' Ties a color to one text box and one label: the text box shows it as foreground, the label
    ''' as a swatch background. The instance sits in a color button's Tag, so the color lives here
    ''' between setData and getData.
    ''' </summary>
    Private Class ColRef
        Private t As TextBox
        Private l As Label
        Public c As Integer

        Public Sub New(_t As TextBox, _l As Label)
            t = _t
            l = _l
        End Sub
        ''' <summary>
        ''' Holds the color as an ARGB integer. Setting it repaints both controls at once, so the
        ''' text box and swatch always match the stored value.
        ''' </summary>
        Public Property color As Integer
            Get
                Return c
            End Get
            Set
                c = Value
                t.ForeColor = System.Drawing.Color.FromArgb(c)
                l.BackColor = System.Drawing.Color.FromArgb(c)
            End Set
        End Property

    End Class
    Private Class CheckRef

    End Class
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub FormKvittering_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim col As Integer = lbHeader.BackColor.ToArgb

        ' These must run before setData, which casts each Tag to ColRef; a button without one
        ' would make DirectCast throw on Nothing. Note that btnFree is paired with lbFee.
        btnRunnr.Tag = New ColRef(tbRunNr, lbRunnr)
        btnVAT.Tag = New ColRef(tbVAT, lbVAT)
        btnStartTime.Tag = New ColRef(tbStartTime, lbStartTime)
        btnEndTime.Tag = New ColRef(tbEndTime, lbEndTime)
        btnAmount.Tag = New ColRef(tbAmount, lbAmount)
        btnName.Tag = New ColRef(tbName, lbName)
        btnPaytime.Tag = New ColRef(tbPayTime, lbPaytime)
        btnCardNr.Tag = New ColRef(tbCardNr, lbCardNr)
        btnHeader.Tag = New ColRef(tbHeader, lbHeader)
        btnCVR.Tag = New ColRef(tbCVR, lbCVR)
        btnRegnr.Tag = New ColRef(tbRegnr, lbRegnr)
        btnFree.Tag = New ColRef(tbFree, lbFee)

        data = PrintKvitteringData.LoadData("kvittering")
        ' An empty saved name falls back to the constructor's master value. A name text of Nothing
        ' would throw here.
        If data.name.text.Length < 1 Then
            data.name.text = master
        End If
        Call setData(data)


        ' All six controls of the registration row follow showReg, so the restacking below skips
        ' the whole row when it is hidden.
        LabelRegnr.Visible = showReg
        tbRegnr.Visible = showReg
        cbRegnr.Visible = showReg
        nubRegnr.Visible = showReg
        btnRegnr.Visible = showReg
        lbRegnr.Visible = showReg


        ' Row spacing comes from the designer's gap between the first two labels. For example,
        ' with LabelHeader.Top 20 and LabelName.Top 45, d is 25.
        Dim d As Integer = LabelName.Top - LabelHeader.Top

        arrLabel.Add(LabelHeader)
        arrLabel.Add(LabelName)
        arrLabel.Add(LabelTime)
        arrLabel.Add(LabelCard)
        arrLabel.Add(LabelBillet)
        arrLabel.Add(LabelRegnr)
        arrLabel.Add(LabelStart)
        arrLabel.Add(LabelEnd)
        arrLabel.Add(LabelAmount)
        arrLabel.Add(LabelFree)
        arrLabel.Add(LabelVat)
        arrLabel.Add(LabelCVR)

        Dim dt As Integer = LabelHeader.Top

        ' Visible labels are restacked from the first label's Top, one d apart, so a hidden row
        ' leaves no gap. With tops 20 and d 25 and the Regnr row hidden, LabelStart moves up into
        ' slot 5 at 120.
        For Each l As Label In arrLabel
            If l.Visible Then
                l.Top = dt
                dt += d
            End If
        Next
        ' The master-name check box sits beside the name row, so it follows LabelName after
        ' restacking.
        cbMasterName.Top = LabelName.Top


        ' Each column repeats the same restack in the same row order, so lists that list the same
        ' rows stay aligned. Keep every list's order the same when adding a row.
        arrTB.Add(tbHeader)
        arrTB.Add(tbName)
        arrTB.Add(tbPayTime)
        arrTB.Add(tbCardNr)
        arrTB.Add(tbRunNr)
        arrTB.Add(tbRegnr)
        arrTB.Add(tbStartTime)
        arrTB.Add(tbEndTime)
        arrTB.Add(tbAmount)
        arrTB.Add(tbFree)
        arrTB.Add(tbVAT)
        arrTB.Add(tbCVR)

        dt = tbHeader.Top

        For Each t As TextBox In arrTB
            If t.Visible Then
                t.Top = dt
                dt += d
            End If
        Next

        arrCB.Add(cbHeader)
        arrCB.Add(cbName)
        arrCB.Add(cbPayTime)
        arrCB.Add(cbCardNr)
        arrCB.Add(cbRunNr)
        arrCB.Add(cbRegnr)
        arrCB.Add(cbStartTime)
        arrCB.Add(cbEndTime)
        arrCB.Add(cbAmount)
        arrCB.Add(cbFee)
        arrCB.Add(cbVAT)

        dt = cbHeader.Top

        For Each t As CheckBox In arrCB
            If t.Visible Then
                t.Top = dt
                dt += d
            End If
        Next

        arrNub.Add(nudHeader)
        arrNub.Add(budName)
        arrNub.Add(nudPaytime)
        arrNub.Add(bubCardnr)
        arrNub.Add(nubRunnr)
        arrNub.Add(nubRegnr)
        arrNub.Add(nubStartTime)
        arrNub.Add(nubEndTime)
        arrNub.Add(nubAmount)
        arrNub.Add(nupFee)
        arrNub.Add(nubVAT)
        arrNub.Add(nubCVR)

        dt = nudHeader.Top

        For Each t As NumericUpDown In arrNub
            If t.Visible Then
                t.Top = dt
                dt += d
            End If
        Next


        arrbtn.Add(btnHeader)
        arrbtn.Add(btnName)
        arrbtn.Add(btnPaytime)
        arrbtn.Add(btnCardNr)
        arrbtn.Add(btnRunnr)
        arrbtn.Add(btnRegnr)
        arrbtn.Add(btnStartTime)
        arrbtn.Add(btnEndTime)
        arrbtn.Add(btnAmount)
        arrbtn.Add(btnFree)
        arrbtn.Add(btnVAT)
        arrbtn.Add(btnCVR)

        dt = btnHeader.Top

        For Each t As Button In arrbtn
            If t.Visible Then
                t.Top = dt
                dt += d
            End If
        Next

        arrLB.Add(lbHeader)
        arrLB.Add(lbName)
        arrLB.Add(lbPaytime)
        arrLB.Add(lbCardNr)
        arrLB.Add(lbRunnr)
        arrLB.Add(lbRegnr)
        arrLB.Add(lbStartTime)
        arrLB.Add(lbEndTime)
        arrLB.Add(lbAmount)
        arrLB.Add(lbFee)
        arrLB.Add(lbVAT)
        arrLB.Add(lbCVR)

        dt = lbHeader.Top

        For Each t As Label In arrLB
            If t.Visible Then
                t.Top = dt
                dt += d
            End If
        Next

        ' The logo group box is hidden, and the form is narrowed by its width so that no empty
        ' space is left.
        gbLogo.Visible = False

        Dim s As System.Drawing.Size = Me.Size
        s.Width = s.Width - gbLogo.Width

        ' When the registration row is shown, the form and the four group boxes grow by one row
        ' spacing to make room for it.
        If showReg Then
            s.Height += d
            GroupBox1.Height += d
            GroupBox2.Height += d
            GroupBox3.Height += d
            GroupBox4.Height += d

        End If

        Me.Size = s
    End Sub


    ''' <summary>
    ''' Copies every field of d into its control. Setting a NumericUpDown Value outside its Minimum
    ''' and Maximum throws ArgumentOutOfRangeException, so saved sizes must fall in the designer's
    ''' ranges. Assigning ColRef.color also repaints the paired text box and label.
    ''' </summary>
    Private Sub setData(d As PrintKvitteringData)
        cbMasterName.Checked = d.nameAsMaster
        tbName.Text = d.name.text
        tbCardNr.Text = d.card.text
        tbAmount.Text = d.amount.text
        tbEndTime.Text = d.endTime.text
        tbHeader.Text = d.header.text
        tbVAT.Text = d.vat.text
        tbRunNr.Text = d.runNr.text
        tbPayTime.Text = d.payTime.text
        tbStartTime.Text = d.startTime.text
        tbCVR.Text = d.CVR.text
        tbRegnr.Text = d.regnr.text
        tbFree.Text = d.fee.text

        cbHeader.Checked = d.header.doPrint
        cbName.Checked = d.name.doPrint
        cbPayTime.Checked = d.payTime.doPrint
        cbCardNr.Checked = d.card.doPrint
        cbRunNr.Checked = d.runNr.doPrint
        cbStartTime.Checked = d.startTime.doPrint
        cbEndTime.Checked = d.endTime.doPrint
        cbAmount.Checked = d.amount.doPrint
        cbVAT.Checked = d.vat.doPrint
        cbRegnr.Checked = d.regnr.doPrint
        cbFee.Checked = d.fee.doPrint

        nudHeader.Value = CDec(d.header.size)
        budName.Value = CDec(d.name.size)
        nudPaytime.Value = CDec(d.payTime.size)
        bubCardnr.Value = CDec(d.card.size)
        nubRunnr.Value = CDec(d.runNr.size)
        nubStartTime.Value = CDec(d.startTime.size)
        nubEndTime.Value = CDec(d.endTime.size)
        nubAmount.Value = CDec(d.amount.size)
        nubVAT.Value = CDec(d.vat.size)
        nupFee.Value = CDec(d.fee.size)
        nubCVR.Value = CDec(d.CVR.size)
        nubRegnr.Value = CDec(d.regnr.size)

        DirectCast(btnRunnr.Tag, ColRef).color = d.runNr._color
        DirectCast(btnVAT.Tag, ColRef).color = d.vat._color
        DirectCast(btnStartTime.Tag, ColRef).color = d.startTime._color
        DirectCast(btnEndTime.Tag, ColRef).color = d.endTime._color
        DirectCast(btnAmount.Tag, ColRef).color = d.amount._color
        DirectCast(btnName.Tag, ColRef).color = d.name._color
        DirectCast(btnPaytime.Tag, ColRef).color = d.payTime._color
        DirectCast(btnCardNr.Tag, ColRef).color = d.card._color
        DirectCast(btnHeader.Tag, ColRef).color = d.header._color
        DirectCast(btnCVR.Tag, ColRef).color = d.CVR._color
        DirectCast(btnRegnr.Tag, ColRef).color = d.regnr._color
        DirectCast(btnFree.Tag, ColRef).color = d.fee._color

        cbLogo.Checked = d.doPrintLogo

        ' The picture box shows the same image object that d holds, which is why btnLogo_Click
        ' avoids disposing data.logo.
        pbLogo.Image = d.logo
        tbVATpercent.Text = d.vatProcent.ToString
        tbCVRval.Text = d.CVRvalue
    End Sub

    ''' <summary>
    ''' Collects the control values into data and returns it. Sizes are converted with CInt, and
    ''' colors are read back from the ColRef objects on the button Tags.
    ''' </summary>
    Private Function getData() As PrintKvitteringData
        Dim d As New PrintKvitteringData
        d = data

        d.nameAsMaster = cbMasterName.Checked

        d.name.text = tbName.Text
        d.card.text = tbCardNr.Text
        d.amount.text = tbAmount.Text
        d.endTime.text = tbEndTime.Text
        d.header.text = tbHeader.Text
        d.vat.text = tbVAT.Text
        d.runNr.text = tbRunNr.Text
        d.payTime.text = tbPayTime.Text
        d.startTime.text = tbStartTime.Text
        d.CVR.text = tbCVR.Text
        d.regnr.text = tbRegnr.Text
        d.fee.text = tbFree.Text

        d.header.doPrint = cbHeader.Checked
        d.name.doPrint = cbName.Checked
        d.payTime.doPrint = cbPayTime.Checked
        d.card.doPrint = cbCardNr.Checked
        d.runNr.doPrint = cbRunNr.Checked
        d.startTime.doPrint = cbStartTime.Checked
        d.endTime.doPrint = cbEndTime.Checked
        d.amount.doPrint = cbAmount.Checked
        d.vat.doPrint = cbVAT.Checked
        d.CVR.doPrint = cbVAT.Checked
        d.regnr.doPrint = cbRegnr.Checked
        d.fee.doPrint = cbFee.Checked

        d.header.size = CInt(nudHeader.Value)
        d.name.size = CInt(budName.Value)
        d.payTime.size = CInt(nudPaytime.Value)
        d.card.size = CInt(bubCardnr.Value)
        d.runNr.size = CInt(nubRunnr.Value)
        d.startTime.size = CInt(nubStartTime.Value)
        d.fee.size = CInt(nupFee.Value)
        d.endTime.size = CInt(nubEndTime.Value)
        d.amount.size = CInt(nubAmount.Value)
        d.vat.size = CInt(nubVAT.Value)
        d.CVR.size = CInt(nubCVR.Value)
        d.regnr.size = CInt(nubRegnr.Value)

        Dim o As ColRef = DirectCast(btnRunnr.Tag, ColRef)
        d.runNr._color = o.color
        o = DirectCast(btnVAT.Tag, ColRef)
        d.vat._color = o.color
        o = DirectCast(btnStartTime.Tag, ColRef)
        d.startTime._color = o.color
        o = DirectCast(btnEndTime.Tag, ColRef)
        d.endTime._color = o.color
        o = DirectCast(btnAmount.Tag, ColRef)
        d.amount._color = o.color
        o = DirectCast(btnName.Tag, ColRef)
        d.name._color = o.color
        o = DirectCast(btnPaytime.Tag, ColRef)
        d.payTime._color = o.color
        o = DirectCast(btnCardNr.Tag, ColRef)
        d.card._color = o.color
        o = DirectCast(btnHeader.Tag, ColRef)
        d.header._color = o.color
        o = DirectCast(btnCVR.Tag, ColRef)
        d.CVR._color = o.color
        o = DirectCast(btnRegnr.Tag, ColRef)
        d.regnr._color = o.color
        o = DirectCast(btnFree.Tag, ColRef)
        d.fee._color = o.color

        d.doPrintLogo = cbLogo.Checked
        ' The logo is copied into a new Bitmap so the stored logo does not share the picture box's
        ' image object.
        If pbLogo.Image Is Nothing Then
            d.logo = Nothing
        Else
            d.logo = New System.Drawing.Bitmap(pbLogo.Image)
        End If

        ' Integer.Parse throws on empty or non-digit text. tbVATpercent_KeyUp keeps the box to
        ' leading digits, or "0" when there are none.
        d.vatProcent = Integer.Parse(tbVATpercent.Text)
        d.CVRvalue = tbCVRval.Text
        Return d

    End Function

    ''' <summary>
    ''' Persists the edited settings and closes the form. Cancel closes without calling SaveData.
    ''' </summary>
    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        data = getData()
        data.SaveData()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared by every color button. The dialog opens on the current color, and the ColRef is
    ''' changed only when the user confirms with OK, which also repaints its text box and swatch.
    ''' </summary>
    Private Sub setColor(sender As Object)
        Dim btn As Button = DirectCast(sender, Button)
        Dim col As ColRef = DirectCast(btn.Tag, ColRef)
        ColorDialog1.Color = Color.FromArgb(col.color)
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            col.color = ColorDialog1.Color.ToArgb
        End If
    End Sub
    Private Sub btn_Click(sender As Object, e As EventArgs) Handles btnHeader.Click, btnRegnr.Click, btnFree.Click
        Call setColor(sender)

    End Sub

    Private Sub btnName_Click(sender As Object, e As EventArgs) Handles btnName.Click
        Call setColor(sender)
    End Sub

    Private Sub btnPaytime_Click(sender As Object, e As EventArgs) Handles btnPaytime.Click
        Call setColor(sender)
    End Sub

    Private Sub btnCardNr_Click(sender As Object, e As EventArgs) Handles btnCardNr.Click
        setColor(sender)
    End Sub

    Private Sub btnRunnr_Click(sender As Object, e As EventArgs) Handles btnRunnr.Click
        Call setColor(sender)

    End Sub

    Private Sub btnStartTime_Click(sender As Object, e As EventArgs) Handles btnStartTime.Click
        Call setColor(sender)

    End Sub

    Private Sub btnEndTime_Click(sender As Object, e As EventArgs) Handles btnEndTime.Click
        Call setColor(sender)

    End Sub

    Private Sub btnAmount_Click(sender As Object, e As EventArgs) Handles btnAmount.Click
        Call setColor(sender)
    End Sub

    Private Sub btnVAT_Click(sender As Object, e As EventArgs) Handles btnVAT.Click
        Call setColor(sender)
    End Sub

    ''' <summary>
    ''' Prints a sample receipt from the current, unsaved control values. The amount, run number and
    ''' masked card number are fixed, pay time is now, start is one day earlier and end is five
    ''' hours after start. A registration number is added only when that row is shown.
    ''' </summary>
    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click

        Dim kv As New PrintKvittering(getData())
        kv.amountStr = "100,00"
        kv.runNr = 12345
        kv.payTime = DateTime.Now
        kv.startTime = kv.payTime.AddDays(-1)
        kv.endTime = kv.startTime.AddHours(5)
        kv.card = "123456XXXXXX3456"
        If showReg Then kv.regNr = "AB12345"
        kv.Test()
    End Sub

    ''' <summary>
    ''' Import replaces the contents of data from the chosen XML file, and setData then refreshes
    ''' every control to match it.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        OpenFileDialog1.Filter = "Kvittering |*.xml"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            data.Import(OpenFileDialog1.FileName)
            Call setData(data)
        End If
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Exports the form's current values, collected into data by getData.
            data = getData()
            data.Export(SaveFileDialog1.FileName)
        End If
    End Sub

    Private Sub btnLogo_Click(sender As Object, e As EventArgs) Handles btnLogo.Click
        OpenFileDialog1.Filter = "All picture files (*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The file's image is copied into a new Bitmap so the Using block can dispose the
            ' original. Image.FromFile keeps the file locked while the image is alive.
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(OpenFileDialog1.FileName)
                Dim old As System.Drawing.Image = pbLogo.Image
                pbLogo.Image = New System.Drawing.Bitmap(img)
                ' The previous picture is disposed unless it is the same object data.logo still
                ' holds, which would leave data with a disposed image.
                If old IsNot Nothing AndAlso old IsNot data.logo Then old.Dispose()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Keeps only the leading run of digits and stops at the first non-digit. For example, "25%"
    ''' becomes "25", "1a5" becomes "1" and "abc" becomes "0". This keeps Integer.Parse in getData
    ''' from failing on typed text.
    ''' </summary>
    Private Sub tbVATpercent_KeyUp(sender As Object, e As KeyEventArgs) Handles tbVATpercent.KeyUp
        Dim s As String = tbVATpercent.Text
        Dim v As String = ""
        For Each chr As Char In s
            If Not IsNumeric(chr) Then
                Exit For
            Else
                v = v & chr
            End If
        Next
        If v.Length < 1 Then
            tbVATpercent.Text = "0"
        Else
            tbVATpercent.Text = v
        End If
    End Sub

    Private Sub btnCVR_Click(sender As Object, e As EventArgs) Handles btnCVR.Click
        Call setColor(sender)
    End Sub
End Class
