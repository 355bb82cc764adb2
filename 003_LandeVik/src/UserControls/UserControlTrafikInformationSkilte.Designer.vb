Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlTrafikInformationSkilte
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlTrafikInformationSkilte))
        Me.GroupBoxTrafikInformation = New System.Windows.Forms.GroupBox()
        Me.UserControlCheckedListBoxAutomater_1 = New UserControlCheckedListBoxAutomater()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.gbP_Skilte = New System.Windows.Forms.GroupBox()
        Me.gbOptaget = New System.Windows.Forms.GroupBox()
        Me.dgvSkilte = New System.Windows.Forms.DataGridView()
        Me.DagTidBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnOptaget = New System.Windows.Forms.Button()
        Me.tbOptaget = New System.Windows.Forms.TextBox()
        Me.lblOptaget = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ButtonCollectState = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.GroupBoxPARK_STATE = New System.Windows.Forms.GroupBox()
        Me.ButtonPARK_STATE = New System.Windows.Forms.Button()
        Me.CheckBoxPARK_STATE = New System.Windows.Forms.CheckBox()
        Me.GroupBoxAntal = New System.Windows.Forms.GroupBox()
        Me.TextBoxSetCountNow = New System.Windows.Forms.TextBox()
        Me.LabelSetCountNow = New System.Windows.Forms.Label()
        Me.DagDataColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.StartDataColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.SlutDataColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ValDataColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBoxTrafikInformation.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbP_Skilte.SuspendLayout()
        Me.gbOptaget.SuspendLayout()
        CType(Me.dgvSkilte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DagTidBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.GroupBoxPARK_STATE.SuspendLayout()
        Me.GroupBoxAntal.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxTrafikInformation
        '
        Me.GroupBoxTrafikInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTrafikInformation.Controls.Add(Me.UserControlCheckedListBoxAutomater_1)
        Me.GroupBoxTrafikInformation.Controls.Add(Me.PictureBoxClose)
        Me.GroupBoxTrafikInformation.Controls.Add(Me.gbP_Skilte)
        Me.GroupBoxTrafikInformation.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxTrafikInformation.Name = "GroupBoxTrafikInformation"
        Me.GroupBoxTrafikInformation.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxTrafikInformation.TabIndex = 0
        Me.GroupBoxTrafikInformation.TabStop = False
        Me.GroupBoxTrafikInformation.Text = "Trafik Information"
        '
        'UserControlCheckedListBoxAutomater_1
        '
        Me.UserControlCheckedListBoxAutomater_1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UserControlCheckedListBoxAutomater_1.Location = New System.Drawing.Point(10, 37)
        Me.UserControlCheckedListBoxAutomater_1.Name = "UserControlCheckedListBoxAutomater_1"
        Me.UserControlCheckedListBoxAutomater_1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater_1.Size = New System.Drawing.Size(160, 323)
        Me.UserControlCheckedListBoxAutomater_1.TabIndex = 79
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(685, 16)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 30
        Me.PictureBoxClose.TabStop = False
        '
        'gbP_Skilte
        '
        Me.gbP_Skilte.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbP_Skilte.Controls.Add(Me.gbOptaget)
        Me.gbP_Skilte.Controls.Add(Me.Panel1)
        Me.gbP_Skilte.Controls.Add(Me.PanelTop)
        Me.gbP_Skilte.Location = New System.Drawing.Point(180, 34)
        Me.gbP_Skilte.Name = "gbP_Skilte"
        Me.gbP_Skilte.Size = New System.Drawing.Size(520, 326)
        Me.gbP_Skilte.TabIndex = 1
        Me.gbP_Skilte.TabStop = False
        Me.gbP_Skilte.Tag = "P-Skilte"
        Me.gbP_Skilte.Text = "P-Skilte"
        '
        'gbOptaget
        '
        Me.gbOptaget.Controls.Add(Me.dgvSkilte)
        Me.gbOptaget.Controls.Add(Me.Panel2)
        Me.gbOptaget.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbOptaget.Location = New System.Drawing.Point(3, 72)
        Me.gbOptaget.Name = "gbOptaget"
        Me.gbOptaget.Size = New System.Drawing.Size(514, 218)
        Me.gbOptaget.TabIndex = 5
        Me.gbOptaget.TabStop = False
        Me.gbOptaget.Text = "Fri/optaget"
        '
        'dgvSkilte
        '
        Me.dgvSkilte.AutoGenerateColumns = False
        Me.dgvSkilte.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvSkilte.BackgroundColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.dgvSkilte.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Mono's DataGridView fails to size the columns when they are added after its new row;
        ' the new row is allowed again once the columns are there.
        Me.dgvSkilte.AllowUserToAddRows = False
        Me.dgvSkilte.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DagDataColumn, Me.StartDataColumn, Me.SlutDataColumn, Me.ValDataColumn})
        Me.dgvSkilte.AllowUserToAddRows = True
        Me.dgvSkilte.DataSource = Me.DagTidBindingSource
        Me.dgvSkilte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSkilte.Location = New System.Drawing.Point(3, 45)
        Me.dgvSkilte.Name = "dgvSkilte"
        Me.dgvSkilte.Size = New System.Drawing.Size(508, 170)
        Me.dgvSkilte.TabIndex = 15
        '
        'DagTidBindingSource
        '
        Me.DagTidBindingSource.DataSource = GetType(DagTid)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnOptaget)
        Me.Panel2.Controls.Add(Me.tbOptaget)
        Me.Panel2.Controls.Add(Me.lblOptaget)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(508, 28)
        Me.Panel2.TabIndex = 14
        '
        'btnOptaget
        '
        Me.btnOptaget.Location = New System.Drawing.Point(413, 0)
        Me.btnOptaget.Name = "btnOptaget"
        Me.btnOptaget.Size = New System.Drawing.Size(80, 23)
        Me.btnOptaget.TabIndex = 16
        Me.btnOptaget.Text = "Send"
        '
        'tbOptaget
        '
        Me.tbOptaget.Location = New System.Drawing.Point(193, 1)
        Me.tbOptaget.Name = "tbOptaget"
        Me.tbOptaget.Size = New System.Drawing.Size(100, 21)
        Me.tbOptaget.TabIndex = 15
        Me.tbOptaget.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOptaget
        '
        Me.lblOptaget.Location = New System.Drawing.Point(5, 0)
        Me.lblOptaget.Name = "lblOptaget"
        Me.lblOptaget.Size = New System.Drawing.Size(150, 23)
        Me.lblOptaget.TabIndex = 14
        Me.lblOptaget.Text = "Optaget, standard"
        Me.lblOptaget.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonCollectState)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 290)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(514, 33)
        Me.Panel1.TabIndex = 2
        '
        'ButtonCollectState
        '
        Me.ButtonCollectState.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonCollectState.Location = New System.Drawing.Point(431, 5)
        Me.ButtonCollectState.Name = "ButtonCollectState"
        Me.ButtonCollectState.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCollectState.TabIndex = 15
        Me.ButtonCollectState.Text = "Hent Status"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.GroupBoxPARK_STATE)
        Me.PanelTop.Controls.Add(Me.GroupBoxAntal)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 17)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(514, 55)
        Me.PanelTop.TabIndex = 3
        '
        'GroupBoxPARK_STATE
        '
        Me.GroupBoxPARK_STATE.Controls.Add(Me.ButtonPARK_STATE)
        Me.GroupBoxPARK_STATE.Controls.Add(Me.CheckBoxPARK_STATE)
        Me.GroupBoxPARK_STATE.Location = New System.Drawing.Point(297, 0)
        Me.GroupBoxPARK_STATE.Name = "GroupBoxPARK_STATE"
        Me.GroupBoxPARK_STATE.Size = New System.Drawing.Size(210, 50)
        Me.GroupBoxPARK_STATE.TabIndex = 80
        Me.GroupBoxPARK_STATE.TabStop = False
        Me.GroupBoxPARK_STATE.Text = "Skilt"
        '
        'ButtonPARK_STATE
        '
        Me.ButtonPARK_STATE.Location = New System.Drawing.Point(120, 14)
        Me.ButtonPARK_STATE.Name = "ButtonPARK_STATE"
        Me.ButtonPARK_STATE.Size = New System.Drawing.Size(80, 23)
        Me.ButtonPARK_STATE.TabIndex = 4
        Me.ButtonPARK_STATE.Text = "Send"
        '
        'CheckBoxPARK_STATE
        '
        Me.CheckBoxPARK_STATE.Location = New System.Drawing.Point(10, 14)
        Me.CheckBoxPARK_STATE.Name = "CheckBoxPARK_STATE"
        Me.CheckBoxPARK_STATE.Size = New System.Drawing.Size(80, 24)
        Me.CheckBoxPARK_STATE.TabIndex = 3
        Me.CheckBoxPARK_STATE.Text = "Tændt"
        '
        'GroupBoxAntal
        '
        Me.GroupBoxAntal.Controls.Add(Me.TextBoxSetCountNow)
        Me.GroupBoxAntal.Controls.Add(Me.LabelSetCountNow)
        Me.GroupBoxAntal.Location = New System.Drawing.Point(5, 0)
        Me.GroupBoxAntal.Name = "GroupBoxAntal"
        Me.GroupBoxAntal.Size = New System.Drawing.Size(280, 50)
        Me.GroupBoxAntal.TabIndex = 81
        Me.GroupBoxAntal.TabStop = False
        Me.GroupBoxAntal.Text = "Antal"
        '
        'TextBoxSetCountNow
        '
        Me.TextBoxSetCountNow.Location = New System.Drawing.Point(70, 15)
        Me.TextBoxSetCountNow.Name = "TextBoxSetCountNow"
        Me.TextBoxSetCountNow.ReadOnly = True
        Me.TextBoxSetCountNow.Size = New System.Drawing.Size(100, 21)
        Me.TextBoxSetCountNow.TabIndex = 1
        Me.TextBoxSetCountNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelSetCountNow
        '
        Me.LabelSetCountNow.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.LabelSetCountNow.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSetCountNow.Location = New System.Drawing.Point(10, 15)
        Me.LabelSetCountNow.Name = "LabelSetCountNow"
        Me.LabelSetCountNow.Size = New System.Drawing.Size(40, 21)
        Me.LabelSetCountNow.TabIndex = 65
        Me.LabelSetCountNow.Text = "Antal"
        Me.LabelSetCountNow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DagDataColumn
        '
        Me.DagDataColumn.DataPropertyName = "Dag"
        Me.DagDataColumn.HeaderText = "Dag"
        Me.DagDataColumn.Name = "DagDataColumn"
        Me.DagDataColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DagDataColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DagDataColumn.Width = 55
        '
        'StartDataColumn
        '
        Me.StartDataColumn.DataPropertyName = "Start"
        Me.StartDataColumn.HeaderText = "Start [kl.]"
        Me.StartDataColumn.Name = "StartDataColumn"
        Me.StartDataColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StartDataColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.StartDataColumn.Width = 88
        '
        'SlutDataColumn
        '
        Me.SlutDataColumn.DataPropertyName = "Slut"
        Me.SlutDataColumn.HeaderText = "Slut [kl.]"
        Me.SlutDataColumn.Name = "SlutDataColumn"
        Me.SlutDataColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.SlutDataColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.SlutDataColumn.Width = 82
        '
        'ValDataColumn
        '
        Me.ValDataColumn.DataPropertyName = "Val"
        Me.ValDataColumn.HeaderText = "Niveau / antal frie"
        Me.ValDataColumn.Name = "ValDataColumn"
        Me.ValDataColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.ValDataColumn.Width = 135
        '
        'UserControlTrafikInformationSkilte
        '
        Me.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.Controls.Add(Me.GroupBoxTrafikInformation)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlTrafikInformationSkilte"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxTrafikInformation.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbP_Skilte.ResumeLayout(False)
        Me.gbOptaget.ResumeLayout(False)
        CType(Me.dgvSkilte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DagTidBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.GroupBoxPARK_STATE.ResumeLayout(False)
        Me.GroupBoxAntal.ResumeLayout(False)
        Me.GroupBoxAntal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox

    Friend WithEvents gbP_Skilte As System.Windows.Forms.GroupBox
    Friend WithEvents UserControlCheckedListBoxAutomater_1 As UserControlCheckedListBoxAutomater
    Friend WithEvents GroupBoxTrafikInformation As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCollectState As System.Windows.Forms.Button
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxPARK_STATE As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonPARK_STATE As System.Windows.Forms.Button
    Friend WithEvents CheckBoxPARK_STATE As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxAntal As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxSetCountNow As System.Windows.Forms.TextBox
    Friend WithEvents gbOptaget As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSkilte As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnOptaget As System.Windows.Forms.Button
    Friend WithEvents tbOptaget As System.Windows.Forms.TextBox
    Friend WithEvents lblOptaget As System.Windows.Forms.Label
    Friend WithEvents DagTidBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DagDataColumn As DataGridViewComboBoxColumn
    Friend WithEvents StartDataColumn As DataGridViewComboBoxColumn
    Friend WithEvents SlutDataColumn As DataGridViewComboBoxColumn
    Friend WithEvents ValDataColumn As DataGridViewTextBoxColumn
    Friend WithEvents LabelSetCountNow As Label
End Class
End Namespace
