<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpecies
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

    Friend WithEvents grdSpecies As System.Windows.Forms.DataGrid
    Friend WithEvents lblTaperFactor As System.Windows.Forms.Label
    Friend WithEvents txtTaperFactor As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents mnuSpecies As System.Windows.Forms.MainMenu
    Friend WithEvents itmSave As System.Windows.Forms.MenuItem
    Friend WithEvents itmCancel As System.Windows.Forms.MenuItem
    Friend WithEvents itmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpecies))
        Me.grdSpecies = New System.Windows.Forms.DataGrid
        Me.lblTaperFactor = New System.Windows.Forms.Label
        Me.txtTaperFactor = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.mnuSpecies = New System.Windows.Forms.MainMenu
        Me.itmSave = New System.Windows.Forms.MenuItem
        Me.itmCancel = New System.Windows.Forms.MenuItem
        Me.itmDelete = New System.Windows.Forms.MenuItem
        Me.itmReset = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        CType(Me.grdSpecies, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdSpecies
        '
        Me.grdSpecies.DataMember = ""
        Me.grdSpecies.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdSpecies.Location = New System.Drawing.Point(24, 104)
        Me.grdSpecies.Name = "grdSpecies"
        Me.grdSpecies.PreferredColumnWidth = 127
        Me.grdSpecies.ReadOnly = True
        Me.grdSpecies.Size = New System.Drawing.Size(568, 160)
        Me.grdSpecies.TabIndex = 4
        '
        'lblTaperFactor
        '
        Me.lblTaperFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTaperFactor.Location = New System.Drawing.Point(16, 80)
        Me.lblTaperFactor.Name = "lblTaperFactor"
        Me.lblTaperFactor.Size = New System.Drawing.Size(88, 16)
        Me.lblTaperFactor.TabIndex = 75
        Me.lblTaperFactor.Text = "Taper Factor:"
        '
        'txtTaperFactor
        '
        Me.txtTaperFactor.Location = New System.Drawing.Point(104, 72)
        Me.txtTaperFactor.MaxLength = 3
        Me.txtTaperFactor.Name = "txtTaperFactor"
        Me.txtTaperFactor.Size = New System.Drawing.Size(32, 20)
        Me.txtTaperFactor.TabIndex = 3
        Me.txtTaperFactor.Text = ""
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(104, 40)
        Me.txtDescription.MaxLength = 50
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(384, 20)
        Me.txtDescription.TabIndex = 2
        Me.txtDescription.Text = ""
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(16, 48)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(72, 16)
        Me.lblDescription.TabIndex = 74
        Me.lblDescription.Text = "Description:"
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(104, 8)
        Me.txtCode.MaxLength = 4
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(40, 20)
        Me.txtCode.TabIndex = 1
        Me.txtCode.Text = ""
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.Location = New System.Drawing.Point(16, 16)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(56, 16)
        Me.lblCode.TabIndex = 73
        Me.lblCode.Text = "Code:"
        '
        'mnuSpecies
        '
        Me.mnuSpecies.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmSave, Me.itmCancel, Me.itmDelete, Me.itmReset, Me.itmClose})
        '
        'itmSave
        '
        Me.itmSave.Index = 0
        Me.itmSave.Text = "&Save"
        '
        'itmCancel
        '
        Me.itmCancel.Index = 1
        Me.itmCancel.Text = "&New"
        '
        'itmDelete
        '
        Me.itmDelete.Index = 2
        Me.itmDelete.Text = "&Delete"
        '
        'itmReset
        '
        Me.itmReset.Index = 3
        Me.itmReset.Text = "&Reset"
        '
        'itmClose
        '
        Me.itmClose.Index = 4
        Me.itmClose.Text = "C&lose"
        '
        'frmSpecies
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(0, 180, 70)
        Me.ClientSize = New System.Drawing.Size(608, 278)
        Me.Controls.Add(Me.txtTaperFactor)
        Me.Controls.Add(Me.lblTaperFactor)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.grdSpecies)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuSpecies
        Me.MinimizeBox = False
        Me.Name = "frmSpecies"
        Me.Text = "Maintenance for Species"
        CType(Me.grdSpecies, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
