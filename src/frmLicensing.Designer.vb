<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicensing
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

    Friend WithEvents lblInstallationDate As System.Windows.Forms.Label
    Friend WithEvents txtInstallationDate As System.Windows.Forms.TextBox
    Friend WithEvents mnuLicensing As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents txtEULA As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicensing))
        Me.lblInstallationDate = New System.Windows.Forms.Label
        Me.txtInstallationDate = New System.Windows.Forms.TextBox
        Me.mnuLicensing = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.txtEULA = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblInstallationDate
        '
        Me.lblInstallationDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallationDate.Location = New System.Drawing.Point(9, 341)
        Me.lblInstallationDate.Name = "lblInstallationDate"
        Me.lblInstallationDate.Size = New System.Drawing.Size(137, 16)
        Me.lblInstallationDate.TabIndex = 33
        Me.lblInstallationDate.Text = "License Accepted On"
        '
        'txtInstallationDate
        '
        Me.txtInstallationDate.Location = New System.Drawing.Point(152, 337)
        Me.txtInstallationDate.Name = "txtInstallationDate"
        Me.txtInstallationDate.ReadOnly = True
        Me.txtInstallationDate.Size = New System.Drawing.Size(200, 20)
        Me.txtInstallationDate.TabIndex = 34
        Me.txtInstallationDate.TabStop = False
        '
        'mnuLicensing
        '
        Me.mnuLicensing.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "&ObvoDor Website"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "C&lose"
        '
        'txtEULA
        '
        Me.txtEULA.Location = New System.Drawing.Point(12, 12)
        Me.txtEULA.Multiline = True
        Me.txtEULA.Name = "txtEULA"
        Me.txtEULA.ReadOnly = True
        Me.txtEULA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEULA.Size = New System.Drawing.Size(560, 296)
        Me.txtEULA.TabIndex = 35
        '
        'frmLicensing
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.txtEULA)
        Me.Controls.Add(Me.txtInstallationDate)
        Me.Controls.Add(Me.lblInstallationDate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuLicensing
        Me.Name = "frmLicensing"
        Me.Text = "Maintenance for Licensing"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
