Namespace UserControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserControlStatistikDagTransaktion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserControlStatistikDagTransaktion))
        Me.GroupBoxTransAction = New System.Windows.Forms.GroupBox()
        Me.ListViewTransAction = New System.Windows.Forms.ListView()
        Me.UserControlCheckedListBoxAutomater1 = New LandeVik.UserControls.UserControlCheckedListBoxAutomater()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBoxGebyrTotal = New System.Windows.Forms.TextBox()
        Me.LabelAmountTotal = New System.Windows.Forms.Label()
        Me.DateTimePickerTilDato = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePickerFraDato = New System.Windows.Forms.DateTimePicker()
        Me.LabelTilDato = New System.Windows.Forms.Label()
        Me.LabelFraDato = New System.Windows.Forms.Label()
        Me.ButtonUpdate = New System.Windows.Forms.Button()
        Me.TextBoxAmountTotal = New System.Windows.Forms.TextBox()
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
        Me.GroupBoxTransAction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxTransAction.Controls.Add(Me.ListViewTransAction)
        Me.GroupBoxTransAction.Controls.Add(Me.UserControlCheckedListBoxAutomater1)
        Me.GroupBoxTransAction.Controls.Add(Me.ProgressBar1)
        Me.GroupBoxTransAction.Controls.Add(Me.Panel1)
        Me.GroupBoxTransAction.Controls.Add(Me.PanelTop)
        Me.GroupBoxTransAction.Location = New System.Drawing.Point(5, 3)
        Me.GroupBoxTransAction.Name = "GroupBoxTransAction"
        Me.GroupBoxTransAction.Size = New System.Drawing.Size(710, 365)
        Me.GroupBoxTransAction.TabIndex = 36
        Me.GroupBoxTransAction.TabStop = False
        Me.GroupBoxTransAction.Tag = "Dagsomsætning"
        Me.GroupBoxTransAction.Text = "Dagsomsætning"
        '
        'ListViewTransAction
        '
        Me.ListViewTransAction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewTransAction.HideSelection = False
        Me.ListViewTransAction.Location = New System.Drawing.Point(153, 49)
        Me.ListViewTransAction.Name = "ListViewTransAction"
        Me.ListViewTransAction.Size = New System.Drawing.Size(554, 273)
        Me.ListViewTransAction.TabIndex = 65
        Me.ListViewTransAction.UseCompatibleStateImageBehavior = False
        '
        'UserControlCheckedListBoxAutomater1
        '
        Me.UserControlCheckedListBoxAutomater1.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserControlCheckedListBoxAutomater1.Location = New System.Drawing.Point(3, 49)
        Me.UserControlCheckedListBoxAutomater1.Name = "UserControlCheckedListBoxAutomater1"
        Me.UserControlCheckedListBoxAutomater1.OnlyOneSelection = False
        Me.UserControlCheckedListBoxAutomater1.Size = New System.Drawing.Size(150, 273)
        Me.UserControlCheckedListBoxAutomater1.TabIndex = 64
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 39)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(704, 10)
        Me.ProgressBar1.TabIndex = 63
        Me.ProgressBar1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TextBoxGebyrTotal)
        Me.Panel1.Controls.Add(Me.LabelAmountTotal)
        Me.Panel1.Controls.Add(Me.DateTimePickerTilDato)
        Me.Panel1.Controls.Add(Me.DateTimePickerFraDato)
        Me.Panel1.Controls.Add(Me.LabelTilDato)
        Me.Panel1.Controls.Add(Me.LabelFraDato)
        Me.Panel1.Controls.Add(Me.ButtonUpdate)
        Me.Panel1.Controls.Add(Me.TextBoxAmountTotal)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(3, 322)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(704, 40)
        Me.Panel1.TabIndex = 61
        '
        'TextBoxGebyrTotal
        '
        Me.TextBoxGebyrTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxGebyrTotal.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.TextBoxGebyrTotal.Location = New System.Drawing.Point(570, 10)
        Me.TextBoxGebyrTotal.Name = "TextBoxGebyrTotal"
        Me.TextBoxGebyrTotal.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxGebyrTotal.TabIndex = 59
        Me.TextBoxGebyrTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TextBoxGebyrTotal.Visible = False
        '
        'LabelAmountTotal
        '
        Me.LabelAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelAmountTotal.Location = New System.Drawing.Point(490, 10)
        Me.LabelAmountTotal.Name = "LabelAmountTotal"
        Me.LabelAmountTotal.Size = New System.Drawing.Size(30, 23)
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
        Me.ButtonUpdate.Location = New System.Drawing.Point(630, 10)
        Me.ButtonUpdate.Name = "ButtonUpdate"
        Me.ButtonUpdate.Size = New System.Drawing.Size(70, 23)
        Me.ButtonUpdate.TabIndex = 32
        Me.ButtonUpdate.Tag = ""
        Me.ButtonUpdate.Text = "Opdater"
        '
        'TextBoxAmountTotal
        '
        Me.TextBoxAmountTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxAmountTotal.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.TextBoxAmountTotal.Location = New System.Drawing.Point(510, 10)
        Me.TextBoxAmountTotal.Name = "TextBoxAmountTotal"
        Me.TextBoxAmountTotal.Size = New System.Drawing.Size(60, 20)
        Me.TextBoxAmountTotal.TabIndex = 50
        Me.TextBoxAmountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.PictureBoxClose)
        Me.PanelTop.Controls.Add(Me.LabelCount)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(3, 16)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(704, 23)
        Me.PanelTop.TabIndex = 60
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
        Me.LabelCount.Location = New System.Drawing.Point(10, 5)
        Me.LabelCount.Name = "LabelCount"
        Me.LabelCount.Size = New System.Drawing.Size(670, 20)
        Me.LabelCount.TabIndex = 59
        Me.LabelCount.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'UserControlStatistikDagTransaktion
        '
        Me.BackColor = System.Drawing.Color.FromArgb(242, 243, 245)
        Me.Controls.Add(Me.GroupBoxTransAction)
        Me.Name = "UserControlStatistikDagTransaktion"
        Me.Size = New System.Drawing.Size(720, 370)
        Me.GroupBoxTransAction.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        CType(Me.PictureBoxClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBoxTransAction As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelAmountTotal As System.Windows.Forms.Label
    Friend WithEvents DateTimePickerTilDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePickerFraDato As System.Windows.Forms.DateTimePicker
    Friend WithEvents LabelTilDato As System.Windows.Forms.Label
    Friend WithEvents LabelFraDato As System.Windows.Forms.Label
    Friend WithEvents ButtonUpdate As System.Windows.Forms.Button
    Friend WithEvents TextBoxAmountTotal As System.Windows.Forms.TextBox
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxClose As System.Windows.Forms.PictureBox
    Friend WithEvents LabelCount As System.Windows.Forms.Label
    Friend WithEvents UserControlCheckedListBoxAutomater1 As LandeVik.UserControls.UserControlCheckedListBoxAutomater
    Friend WithEvents ListViewTransAction As System.Windows.Forms.ListView
    Friend WithEvents TextBoxGebyrTotal As System.Windows.Forms.TextBox
End Class
End Namespace
