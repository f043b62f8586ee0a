<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEULA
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

    Friend WithEvents txtEULA As System.Windows.Forms.TextBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents btnDecline As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmEULA))
        Me.txtEULA = New System.Windows.Forms.TextBox
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnDecline = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.itmClose = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'txtEULA
        '
        Me.txtEULA.Location = New System.Drawing.Point(16, 16)
        Me.txtEULA.Multiline = True
        Me.txtEULA.Name = "txtEULA"
        Me.txtEULA.ReadOnly = True
        Me.txtEULA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEULA.Size = New System.Drawing.Size(560, 296)
        Me.txtEULA.TabIndex = 1
        Me.txtEULA.Text = ""
        '
        'btnAccept
        '
        Me.btnAccept.BackColor = System.Drawing.Color.LightGray
        Me.btnAccept.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccept.Location = New System.Drawing.Point(16, 328)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.Size = New System.Drawing.Size(160, 32)
        Me.btnAccept.TabIndex = 2
        Me.btnAccept.Text = "Accept"
        '
        'btnDecline
        '
        Me.btnDecline.BackColor = System.Drawing.Color.LightGray
        Me.btnDecline.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDecline.Location = New System.Drawing.Point(200, 328)
        Me.btnDecline.Name = "btnDecline"
        Me.btnDecline.Size = New System.Drawing.Size(160, 32)
        Me.btnDecline.TabIndex = 3
        Me.btnDecline.Text = "Decline"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmClose})
        '
        'itmClose
        '
        Me.itmClose.Index = 0
        Me.itmClose.Text = "C&lose"
        '
        'frmEULA
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.btnDecline)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.txtEULA)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmEULA"
        Me.Text = "End User License Agreement"
        Me.ResumeLayout(False)

    End Sub

End Class
