<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormStatistikGrupper
    Inherits System.Windows.Forms.Form

    'Formen overskriver metoden Dispose for at rydde op i komponentlisten.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Krævet af Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonSlet As System.Windows.Forms.Button
    Friend WithEvents ButtonEdit As System.Windows.Forms.Button
    Friend WithEvents ButtonOpret As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents ListViewStatistikGrupper As ListView

    'Bemærk: Følgende procedure er nødvendig for Windows Form Designer
    'Den kan modificeres vha. Windows Form Designer.  
    'Modificer den ikke vha. kodeeditoren.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ButtonCancel = New Button()
        ButtonSlet = New Button()
        ButtonEdit = New Button()
        ButtonOpret = New Button()
        PanelBottom = New Panel()
        ListViewStatistikGrupper = New ListView()
        PanelBottom.SuspendLayout()
        SuspendLayout()
        ' 
        ' ButtonCancel
        ' 
        ButtonCancel.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        ButtonCancel.Location = New Point(310, 10)
        ButtonCancel.Name = "ButtonCancel"
        ButtonCancel.Size = New Size(80, 23)
        ButtonCancel.TabIndex = 3
        ButtonCancel.Text = "Annuller"
        ' 
        ' ButtonSlet
        ' 
        ButtonSlet.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        ButtonSlet.Location = New Point(220, 10)
        ButtonSlet.Name = "ButtonSlet"
        ButtonSlet.Size = New Size(80, 23)
        ButtonSlet.TabIndex = 2
        ButtonSlet.Text = "Slet"
        ' 
        ' ButtonEdit
        ' 
        ButtonEdit.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        ButtonEdit.Location = New Point(130, 10)
        ButtonEdit.Name = "ButtonEdit"
        ButtonEdit.Size = New Size(80, 23)
        ButtonEdit.TabIndex = 1
        ButtonEdit.Text = "Rediger"
        ' 
        ' ButtonOpret
        ' 
        ButtonOpret.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        ButtonOpret.Location = New Point(40, 10)
        ButtonOpret.Name = "ButtonOpret"
        ButtonOpret.Size = New Size(80, 23)
        ButtonOpret.TabIndex = 0
        ButtonOpret.Text = "Opret"
        ' 
        ' PanelBottom
        ' 
        PanelBottom.Controls.Add(ButtonOpret)
        PanelBottom.Controls.Add(ButtonCancel)
        PanelBottom.Controls.Add(ButtonSlet)
        PanelBottom.Controls.Add(ButtonEdit)
        PanelBottom.Dock = DockStyle.Bottom
        PanelBottom.Location = New Point(0, 216)
        PanelBottom.Name = "PanelBottom"
        PanelBottom.Size = New Size(402, 40)
        PanelBottom.TabIndex = 8
        ' 
        ' ListViewStatistikGrupper
        ' 
        ListViewStatistikGrupper.Dock = DockStyle.Fill
        ListViewStatistikGrupper.Location = New Point(0, 0)
        ListViewStatistikGrupper.Name = "ListViewStatistikGrupper"
        ListViewStatistikGrupper.Size = New Size(402, 216)
        ListViewStatistikGrupper.TabIndex = 9
        ' 
        ' FormStatistikGrupper
        ' 
        AutoScaleBaseSize = New Size(6, 14)
        BackColor = Color.FromArgb(CByte(242), CByte(243), CByte(245))
        ClientSize = New Size(402, 256)
        Controls.Add(ListViewStatistikGrupper)
        Controls.Add(PanelBottom)
        Font = New Font("Verdana", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.SizableToolWindow
        MaximizeBox = False
        MinimizeBox = False
        Name = "FormStatistikGrupper"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Grupper"
        PanelBottom.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
End Class
