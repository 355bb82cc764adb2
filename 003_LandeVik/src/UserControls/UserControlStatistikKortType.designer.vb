Namespace UserControls
Partial Class UserControlStatistikKortType
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlStatistikKortType))
        Me.GroupBoxStatistikKortType = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ListViewStatistikKortType = New System.Windows.Forms.ListView()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.ComboBoxFraTid = New System.Windows.Forms.ComboBox()
        Me.ComboBoxTilTid = New System.Windows.Forms.ComboBox()
        Me.ComboBoxAmountCount = New System.Windows.Forms.ComboBox()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.TextBoxAmountCountTotal = New System.Windows.Forms.TextBox()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBoxStatistikKortType.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxStatistikKortType
        '
        Me.GroupBoxStatistikKortType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxStatistikKortType.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxStatistikKortType.Controls.Add(Me.ListViewStatistikKortType)
        Me.GroupBoxStatistikKortType.Controls.Add(Me.PanelBottom)
        Me.GroupBoxStatistikKortType.Controls.Add(Me.PanelTop)
        Me.GroupBoxStatistikKortType.Location = New System.Drawing.Point(5, 3)
        Me.GroupBoxStatistikKortType.Name = "GroupBoxStatistikKortType"
        Me.GroupBoxStatistikKortType.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxStatistikKortType.TabIndex = 37
        Me.GroupBoxStatistikKortType.TabStop = False
        Me.GroupBoxStatistikKortType.Tag = "Korttype statistik"
        Me.GroupBoxStatistikKortType.Text = "Korttype statistik"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(704, 10)
        Me.ProgressBar1.TabIndex = 68
        Me.ProgressBar1.Visible = False
        '
        'ListViewStatistikKortType
        '
        Me.ListViewStatistikKortType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewStatistikKortType.Location = New System.Drawing.Point(3, 40)
        Me.ListViewStatistikKortType.Name = "ListViewStatistikKortType"
        Me.ListViewStatistikKortType.Size = New System.Drawing.Size(704, 282)
        Me.ListViewStatistikKortType.TabIndex = 67
        Me.ListViewStatistikKortType.UseCompatibleStateImageBehavior = False
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.ComboBoxFraTid)
        Me.PanelBottom.Controls.Add(Me.ComboBoxTilTid)
        Me.PanelBottom.Controls.Add(Me.ComboBoxAmountCount)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerTilDato)
        Me.PanelBottom.Controls.Add(Me.TextBoxAmountCountTotal)
        Me.PanelBottom.Controls.Add(Me.ButtonUpdate)
        Me.PanelBottom.Controls.Add(Me.LabelFraDato)
        Me.PanelBottom.Controls.Add(Me.LabelTilDato)
        Me.PanelBottom.Controls.Add(Me.DateTimePickerFraDato)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(3, 322)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(704, 40)
        Me.PanelBottom.TabIndex = 66
        '
        'ComboBoxFraTid
        '
        Me.ComboBoxFraTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFraTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxFraTid.Location = New System.Drawing.Point(173, 10)
        Me.ComboBoxFraTid.Name = "ComboBoxFraTid"
        Me.ComboBoxFraTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxFraTid.TabIndex = 75
        Me.ComboBoxFraTid.Text = "00:00"
        '
        'ComboBoxTilTid
        '
        Me.ComboBoxTilTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTilTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxTilTid.Location = New System.Drawing.Point(389, 10)
        Me.ComboBoxTilTid.Name = "ComboBoxTilTid"
        Me.ComboBoxTilTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxTilTid.TabIndex = 74
        Me.ComboBoxTilTid.Text = "23:59"
        '
        'ComboBoxAmountCount
        '
        Me.ComboBoxAmountCount.Items.AddRange(New Object() {"Beløb", "Antal"})
        Me.ComboBoxAmountCount.Location = New System.Drawing.Point(460, 10)
        Me.ComboBoxAmountCount.Name = "ComboBoxAmountCount"
        Me.ComboBoxAmountCount.Size = New System.Drawing.Size(70, 21)
        Me.ComboBoxAmountCount.TabIndex = 51
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(248, 10)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(140, 21)
        Me.DateTimePickerTilDato.TabIndex = 44
        '
        'TextBoxAmountCountTotal
        '
        Me.TextBoxAmountCountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmountCountTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAmountCountTotal.Location = New System.Drawing.Point(535, 10)
        Me.TextBoxAmountCountTotal.Name = "TextBoxAmountCountTotal"
        Me.TextBoxAmountCountTotal.ReadOnly = True
        Me.TextBoxAmountCountTotal.Size = New System.Drawing.Size(80, 21)
        Me.TextBoxAmountCountTotal.TabIndex = 50
        Me.TextBoxAmountCountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(620, 10)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(80, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(10, 10)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(22, 23)
        Me.LabelFraDato.TabIndex = 37
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(230, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(18, 23)
        Me.LabelTilDato.TabIndex = 41
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(32, 10)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(140, 21)
        Me.DateTimePickerFraDato.TabIndex = 43
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 65
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(565, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(100, 20)
        Me.LabelCount.TabIndex = 63
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(233, 23)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Betaling med beløb større end 0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UserControlStatistikKortType
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxStatistikKortType)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlStatistikKortType"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxStatistikKortType.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents TextBoxAmountCountTotal As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxAmountCount As System.Windows.Forms.ComboBox
    Friend WithEvents ListViewStatistikKortType As System.Windows.Forms.ListView
    Friend WithEvents GroupBoxStatistikKortType As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxFraTid As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboBoxTilTid As ComboBox
End Class
End Namespace
