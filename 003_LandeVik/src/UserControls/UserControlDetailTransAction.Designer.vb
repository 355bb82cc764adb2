Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlDetailTransAction
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBoxTransAction As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ComboBoxTilTid As System.Windows.Forms.ComboBox
    Friend WithEvents LabelAmountTotal As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents TextBoxAmountTotal As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxFraTid As System.Windows.Forms.ComboBox
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As UserControls.UserControlCheckedListBoxAutomater
    Friend WithEvents ListViewTransAction As System.Windows.Forms.ListView
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TextBoxGebyrTotal As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlDetailTransAction))
        Me.GroupBoxTransAction = New System.Windows.Forms.GroupBox()
        Me.ListViewTransAction = New System.Windows.Forms.ListView()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.UserControlCheckedListBoxAutomater1 = New LandeVik.UserControls.UserControlCheckedListBoxAutomater()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBoxGebyrTotal = New System.Windows.Forms.TextBox()
        Me.ComboBoxTilTid = New System.Windows.Forms.ComboBox()
        Me.LabelAmountTotal = New System.Windows.Forms.Label()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.TextBoxAmountTotal = New System.Windows.Forms.TextBox()
        Me.ComboBoxFraTid = New System.Windows.Forms.ComboBox()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.LabelCount = New System.Windows.Forms.Label()
        Me.GroupBoxTransAction.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxTransAction
        '
        Me.GroupBoxTransAction.Controls.Add(Me.ListViewTransAction)
        Me.GroupBoxTransAction.Controls.Add(Me.Splitter1)
        Me.GroupBoxTransAction.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxTransAction.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxTransAction.Controls.Add(Me.Panel1)
        Me.GroupBoxTransAction.Controls.Add(Me.PanelTop)
        Me.GroupBoxTransAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxTransAction.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxTransAction.Name = "GroupBoxTransAction"
        Me.GroupBoxTransAction.Size = New System.Drawing.Size(747, 370)
        Me.GroupBoxTransAction.TabIndex = 36
        Me.GroupBoxTransAction.TabStop = False
        Me.GroupBoxTransAction.Tag = "Alle transaktioner"
        Me.GroupBoxTransAction.Text = "Alle transaktioner"
        '
        'ListViewTransAction
        '
        Me.ListViewTransAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewTransAction.HideSelection = False
        Me.ListViewTransAction.Location = New System.Drawing.Point(156, 49)
        Me.ListViewTransAction.Name = "ListViewTransAction"
        Me.ListViewTransAction.Size = New System.Drawing.Size(588, 278)
        Me.ListViewTransAction.TabIndex = 67
        Me.ListViewTransAction.UseCompatibleStateImageBehavior = False
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(153, 49)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 278)
        Me.Splitter1.TabIndex = 66
        Me.Splitter1.TabStop = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 49)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 278)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 64
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 39)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(741, 10)
        Me.ProgressBar1.TabIndex = 63
        Me.ProgressBar1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextBoxAmountTotal)
        Me.Panel1.Controls.Add(Me.TextBoxGebyrTotal)
        Me.Panel1.Controls.Add(Me.ComboBoxTilTid)
        Me.Panel1.Controls.Add(Me.LabelAmountTotal)
        Me.Panel1.Controls.Add(Me.DateTimePickerTilDato)
        Me.Panel1.Controls.Add(Me.DateTimePickerFraDato)
        Me.Panel1.Controls.Add(Me.LabelTilDato)
        Me.Panel1.Controls.Add(Me.LabelFraDato)
        Me.Panel1.Controls.Add(Me.ButtonUpdate)
        Me.Panel1.Controls.Add(Me.ComboBoxFraTid)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 327)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(741, 40)
        Me.Panel1.TabIndex = 61
        '
        'TextBoxGebyrTotal
        '
        Me.TextBoxGebyrTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGebyrTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxGebyrTotal.Location = New System.Drawing.Point(565, 10)
        Me.TextBoxGebyrTotal.Name = "TextBoxGebyrTotal"
        Me.TextBoxGebyrTotal.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxGebyrTotal.TabIndex = 59
        Me.TextBoxGebyrTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxGebyrTotal.Visible = False
        '
        'ComboBoxTilTid
        '
        Me.ComboBoxTilTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxTilTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxTilTid.Location = New System.Drawing.Point(400, 10)
        Me.ComboBoxTilTid.Name = "ComboBoxTilTid"
        Me.ComboBoxTilTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxTilTid.TabIndex = 57
        Me.ComboBoxTilTid.Text = "23:59"
        '
        'LabelAmountTotal
        '
        Me.LabelAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAmountTotal.Location = New System.Drawing.Point(466, 10)
        Me.LabelAmountTotal.Name = "LabelAmountTotal"
        Me.LabelAmountTotal.Size = New System.Drawing.Size(27, 23)
        Me.LabelAmountTotal.TabIndex = 51
        Me.LabelAmountTotal.Text = "Ialt"
        Me.LabelAmountTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateTimePickerTilDato
        '
        Me.DateTimePickerTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerTilDato.Location = New System.Drawing.Point(250, 10)
        Me.DateTimePickerTilDato.Name = "DateTimePickerTilDato"
        Me.DateTimePickerTilDato.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePickerTilDato.TabIndex = 44
        '
        'DateTimePickerFraDato
        '
        Me.DateTimePickerFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DateTimePickerFraDato.Location = New System.Drawing.Point(30, 10)
        Me.DateTimePickerFraDato.Name = "DateTimePickerFraDato"
        Me.DateTimePickerFraDato.Size = New System.Drawing.Size(140, 20)
        Me.DateTimePickerFraDato.TabIndex = 43
        '
        'LabelTilDato
        '
        Me.LabelTilDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelTilDato.Location = New System.Drawing.Point(230, 10)
        Me.LabelTilDato.Name = "LabelTilDato"
        Me.LabelTilDato.Size = New System.Drawing.Size(20, 23)
        Me.LabelTilDato.TabIndex = 41
        Me.LabelTilDato.Text = "Til"
        Me.LabelTilDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFraDato
        '
        Me.LabelFraDato.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelFraDato.Location = New System.Drawing.Point(5, 10)
        Me.LabelFraDato.Name = "LabelFraDato"
        Me.LabelFraDato.Size = New System.Drawing.Size(30, 23)
        Me.LabelFraDato.TabIndex = 37
        Me.LabelFraDato.Text = "Fra"
        Me.LabelFraDato.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ButtonUpdate
        '
        Me.ButtonUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonUpdate.Location = New System.Drawing.Point(644, 10)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(70, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'TextBoxAmountTotal
        '
        Me.TextBoxAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmountTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.TextBoxAmountTotal.Location = New System.Drawing.Point(499, 10)
        Me.TextBoxAmountTotal.Name = "TextBoxAmountTotal"
        Me.TextBoxAmountTotal.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxAmountTotal.TabIndex = 50
        Me.TextBoxAmountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ComboBoxFraTid
        '
        Me.ComboBoxFraTid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ComboBoxFraTid.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "23:59"})
        Me.ComboBoxFraTid.Location = New System.Drawing.Point(170, 10)
        Me.ComboBoxFraTid.Name = "ComboBoxFraTid"
        Me.ComboBoxFraTid.Size = New System.Drawing.Size(60, 21)
        Me.ComboBoxFraTid.TabIndex = 58
        Me.ComboBoxFraTid.Text = "00:00"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 16)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(741, 23)
        Me.PanelTop.TabIndex = 60
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(699, 0)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 29
        Me.PictureBoxClose.TabStop = False
        '
        'LabelCount
        '
        Me.LabelCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCount.Location = New System.Drawing.Point(24, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(670, 20)
        Me.LabelCount.TabIndex = 59
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'UserControlDetailTransAction
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxTransAction)
        Me.Name = "UserControlDetailTransAction"
        Me.Size = New System.Drawing.Size(747, 370)
        Me.GroupBoxTransAction.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
