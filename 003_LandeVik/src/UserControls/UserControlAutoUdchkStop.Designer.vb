Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlAutoUdchkStop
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlAutoUdchkStop))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBoxAutoUdchkStop = New System.Windows.Forms.GroupBox()
        Me.gbDato = New System.Windows.Forms.GroupBox()
        Me.dgvAutoChkDato = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnGem = New System.Windows.Forms.Button()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.gbDag = New System.Windows.Forms.GroupBox()
        Me.dgvAutoChkUge = New System.Windows.Forms.DataGridView()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBoxClose = New System.Windows.Forms.PictureBox()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.autoChkStartDAto = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.autoChkSlutDato = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.AutoUdDatoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.autoChkDagUge = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.autoChkStartUge = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.autoChkSlutUge = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.AutoUdUgeBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.GroupBoxAutoUdchkStop.SuspendLayout()
        Me.gbDato.SuspendLayout()
        CType(Me.dgvAutoChkDato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.gbDag.SuspendLayout()
        CType(Me.dgvAutoChkUge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutoUdDatoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AutoUdUgeBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBoxAutoUdchkStop
        '
        Me.GroupBoxAutoUdchkStop.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxAutoUdchkStop.Controls.Add(Me.gbDato)
        Me.GroupBoxAutoUdchkStop.Controls.Add(Me.Panel1)
        Me.GroupBoxAutoUdchkStop.Controls.Add(Me.gbDag)
        Me.GroupBoxAutoUdchkStop.Controls.Add(Me.Panel2)
        Me.GroupBoxAutoUdchkStop.Location = New System.Drawing.Point(5, 5)
        Me.GroupBoxAutoUdchkStop.Name = "GroupBoxAutoUdchkStop"
        Me.GroupBoxAutoUdchkStop.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxAutoUdchkStop.TabIndex = 0
        Me.GroupBoxAutoUdchkStop.TabStop = False
        Me.GroupBoxAutoUdchkStop.Text = "Automatisk udcheck stop/ pause"
        '
        'gbDato
        '
        Me.gbDato.Controls.Add(Me.dgvAutoChkDato)
        Me.gbDato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbDato.Location = New System.Drawing.Point(3, 202)
        Me.gbDato.Name = "gbDato"
        Me.gbDato.Size = New System.Drawing.Size(704, 127)
        Me.gbDato.TabIndex = 34
        Me.gbDato.TabStop = False
        Me.gbDato.Text = "Dato"
        '
        'dgvAutoChkDato
        '
        Me.dgvAutoChkDato.AutoGenerateColumns = False
        Me.dgvAutoChkDato.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.dgvAutoChkDato.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAutoChkDato.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn1, Me.autoChkStartDAto, Me.autoChkSlutDato})
        Me.dgvAutoChkDato.DataSource = Me.AutoUdDatoBindingSource
        Me.dgvAutoChkDato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAutoChkDato.Location = New System.Drawing.Point(3, 17)
        Me.dgvAutoChkDato.Name = "dgvAutoChkDato"
        Me.dgvAutoChkDato.Size = New System.Drawing.Size(698, 107)
        Me.dgvAutoChkDato.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnGem)
        Me.Panel1.Controls.Add(Me.btnLoad)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 329)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(704, 33)
        Me.Panel1.TabIndex = 31
        '
        'btnGem
        '
        Me.btnGem.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGem.Location = New System.Drawing.Point(360, 3)
        Me.btnGem.Name = "btnGem"
        Me.btnGem.Size = New System.Drawing.Size(80, 23)
        Me.btnGem.TabIndex = 16
        Me.btnGem.Text = "Gem"
        '
        'btnLoad
        '
        Me.btnLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLoad.Location = New System.Drawing.Point(183, 3)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(80, 23)
        Me.btnLoad.TabIndex = 15
        Me.btnLoad.Text = "Hent"
        '
        'gbDag
        '
        Me.gbDag.Controls.Add(Me.dgvAutoChkUge)
        Me.gbDag.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbDag.Location = New System.Drawing.Point(3, 44)
        Me.gbDag.Name = "gbDag"
        Me.gbDag.Size = New System.Drawing.Size(704, 158)
        Me.gbDag.TabIndex = 32
        Me.gbDag.TabStop = False
        Me.gbDag.Text = "Ugedage"
        '
        'dgvAutoChkUge
        '
        Me.dgvAutoChkUge.AutoGenerateColumns = False
        Me.dgvAutoChkUge.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.dgvAutoChkUge.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAutoChkUge.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.autoChkDagUge, Me.autoChkStartUge, Me.autoChkSlutUge})
        Me.dgvAutoChkUge.DataSource = Me.AutoUdUgeBindingSource
        Me.dgvAutoChkUge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAutoChkUge.Location = New System.Drawing.Point(3, 17)
        Me.dgvAutoChkUge.Name = "dgvAutoChkUge"
        Me.dgvAutoChkUge.Size = New System.Drawing.Size(698, 138)
        Me.dgvAutoChkUge.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PictureBoxClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 17)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(704, 27)
        Me.Panel2.TabIndex = 33
        '
        'PictureBoxClose
        '
        Me.PictureBoxClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBoxClose.Image = CType(resources.GetObject("PictureBoxClose.Image"), System.Drawing.Image)
        Me.PictureBoxClose.Location = New System.Drawing.Point(681, 3)
        Me.PictureBoxClose.Name = "PictureBoxClose"
        Me.PictureBoxClose.Size = New System.Drawing.Size(20, 20)
        Me.PictureBoxClose.TabIndex = 30
        Me.PictureBoxClose.TabStop = False
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.DataPropertyName = "dag"
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.DataGridViewComboBoxColumn1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewComboBoxColumn1.HeaderText = "dato"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'autoChkStartDAto
        '
        Me.autoChkStartDAto.DataPropertyName = "start"
        Me.autoChkStartDAto.HeaderText = "start"
        Me.autoChkStartDAto.Items.AddRange(New Object() {"01", "02", "03"})
        Me.autoChkStartDAto.Name = "autoChkStartDAto"
        Me.autoChkStartDAto.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.autoChkStartDAto.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'autoChkSlutDato
        '
        Me.autoChkSlutDato.DataPropertyName = "slut"
        Me.autoChkSlutDato.HeaderText = "slut"
        Me.autoChkSlutDato.Items.AddRange(New Object() {"01", "02", "03"})
        Me.autoChkSlutDato.Name = "autoChkSlutDato"
        Me.autoChkSlutDato.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.autoChkSlutDato.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'AutoUdDatoBindingSource
        '
        Me.AutoUdDatoBindingSource.DataSource = GetType(AutoUdStopList)
        '
        'autoChkDagUge
        '
        Me.autoChkDagUge.DataPropertyName = "dag"
        Me.autoChkDagUge.HeaderText = "dag"
        Me.autoChkDagUge.Items.AddRange(New Object() {"mandag", "tirsdag", "onsdag", "torsdag", "fredag", "lørdag", "søndag"})
        Me.autoChkDagUge.Name = "autoChkDagUge"
        Me.autoChkDagUge.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.autoChkDagUge.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'autoChkStartUge
        '
        Me.autoChkStartUge.DataPropertyName = "start"
        Me.autoChkStartUge.HeaderText = "start"
        Me.autoChkStartUge.Name = "autoChkStartUge"
        Me.autoChkStartUge.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.autoChkStartUge.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'autoChkSlutUge
        '
        Me.autoChkSlutUge.DataPropertyName = "slut"
        Me.autoChkSlutUge.HeaderText = "slut"
        Me.autoChkSlutUge.Name = "autoChkSlutUge"
        Me.autoChkSlutUge.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.autoChkSlutUge.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'AutoUdUgeBindingSource
        '
        Me.AutoUdUgeBindingSource.DataSource = GetType(AutoUdStopList)
        '
        'UserControlAutoUdchkStop
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.Controls.Add(Me.GroupBoxAutoUdchkStop)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "UserControlAutoUdchkStop"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxAutoUdchkStop.ResumeLayout(False)
        Me.gbDato.ResumeLayout(False)
        CType(Me.dgvAutoChkDato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.gbDag.ResumeLayout(False)
        CType(Me.dgvAutoChkUge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutoUdDatoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AutoUdUgeBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PictureBoxClose As PictureBox
    Friend WithEvents GroupBoxAutoUdchkStop As GroupBox
    Friend WithEvents gbDag As GroupBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnLoad As Button
    Friend WithEvents AutoUdUgeBindingSource As BindingSource
    Friend WithEvents dgvAutoChkUge As DataGridView
    Friend WithEvents gbDato As GroupBox
    Friend WithEvents dgvAutoChkDato As DataGridView
    Friend WithEvents AutoUdDatoBindingSource As BindingSource
    Friend WithEvents autoChkDagUge As DataGridViewComboBoxColumn
    Friend WithEvents autoChkStartUge As DataGridViewComboBoxColumn
    Friend WithEvents autoChkSlutUge As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewComboBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents autoChkStartDAto As DataGridViewComboBoxColumn
    Friend WithEvents autoChkSlutDato As DataGridViewComboBoxColumn
    Friend WithEvents btnGem As Button
    Friend WithEvents Panel2 As Panel
End Class
End Namespace
