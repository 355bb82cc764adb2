<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIndstillingerVisning
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckedListBoxTid As System.Windows.Forms.CheckedListBox
    Friend WithEvents ListViewData As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeaderOut As System.Windows.Forms.ColumnHeader
    Friend WithEvents ButtonStd As System.Windows.Forms.Button


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckedListBoxTid = New System.Windows.Forms.CheckedListBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListViewData = New System.Windows.Forms.ListView
        Me.ColumnHeaderOut = New System.Windows.Forms.ColumnHeader
        Me.ButtonStd = New System.Windows.Forms.Button
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonStd)
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Controls.Add(Me.ButtonOK)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 425)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(334, 40)
        Me.Panel1.TabIndex = 9
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(250, 10)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(80, 23)
        Me.ButtonCancel.TabIndex = 9
        Me.ButtonCancel.Text = "Annuller"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(160, 10)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(80, 23)
        Me.ButtonOK.TabIndex = 10
        Me.ButtonOK.Text = "OK"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckedListBoxTid)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(160, 425)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tider"
        '
        'CheckedListBoxTid
        '
        Me.CheckedListBoxTid.CheckOnClick = True
        Me.CheckedListBoxTid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedListBoxTid.IntegralHeight = False
        Me.CheckedListBoxTid.Location = New System.Drawing.Point(3, 17)
        Me.CheckedListBoxTid.Name = "CheckedListBoxTid"
        Me.CheckedListBoxTid.Size = New System.Drawing.Size(154, 405)
        Me.CheckedListBoxTid.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListViewData)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(160, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(174, 425)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Intervaller"
        '
        'ListViewData
        '
        Me.ListViewData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeaderOut})
        Me.ListViewData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewData.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListViewData.Location = New System.Drawing.Point(3, 17)
        Me.ListViewData.Name = "ListViewData"
        Me.ListViewData.Size = New System.Drawing.Size(168, 405)
        Me.ListViewData.TabIndex = 2
        Me.ListViewData.TabStop = False
        Me.ListViewData.View = System.Windows.Forms.View.Details
        '
        'ButtonStd
        '
        Me.ButtonStd.Location = New System.Drawing.Point(60, 10)
        Me.ButtonStd.Name = "ButtonStd"
        Me.ButtonStd.Size = New System.Drawing.Size(80, 23)
        Me.ButtonStd.TabIndex = 11
        Me.ButtonStd.Text = "Std. indstil."
        '
        'FormIndstillingerVisning
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(243, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(334, 465)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormIndstillingerVisning"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Indstillinger Visning"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
