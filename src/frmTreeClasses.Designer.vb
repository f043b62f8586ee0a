<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTreeClasses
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

    Friend WithEvents grdTreeClasses As System.Windows.Forms.DataGrid
    Friend WithEvents lblDeduction As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtClassID As System.Windows.Forms.TextBox
    Friend WithEvents cmbDeduction As System.Windows.Forms.ComboBox
    Friend WithEvents mnuTreeClasses As System.Windows.Forms.MainMenu
    Friend WithEvents itmSave As System.Windows.Forms.MenuItem
    Friend WithEvents itmCancel As System.Windows.Forms.MenuItem
    Friend WithEvents itmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    Friend WithEvents chkTimber As System.Windows.Forms.CheckBox
    Friend WithEvents lblTimber As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTreeClasses))
        Me.grdTreeClasses = New System.Windows.Forms.DataGrid
        Me.lblDeduction = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtClassID = New System.Windows.Forms.TextBox
        Me.lblCode = New System.Windows.Forms.Label
        Me.lblTimber = New System.Windows.Forms.Label
        Me.chkTimber = New System.Windows.Forms.CheckBox
        Me.cmbDeduction = New System.Windows.Forms.ComboBox
        Me.mnuTreeClasses = New System.Windows.Forms.MainMenu
        Me.itmSave = New System.Windows.Forms.MenuItem
        Me.itmCancel = New System.Windows.Forms.MenuItem
        Me.itmDelete = New System.Windows.Forms.MenuItem
        Me.itmReset = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        CType(Me.grdTreeClasses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdTreeClasses
        '
        Me.grdTreeClasses.DataMember = ""
        Me.grdTreeClasses.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdTreeClasses.Location = New System.Drawing.Point(24, 104)
        Me.grdTreeClasses.Name = "grdTreeClasses"
        Me.grdTreeClasses.PreferredColumnWidth = 127
        Me.grdTreeClasses.ReadOnly = True
        Me.grdTreeClasses.Size = New System.Drawing.Size(568, 160)
        Me.grdTreeClasses.TabIndex = 5
        '
        'lblDeduction
        '
        Me.lblDeduction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeduction.Location = New System.Drawing.Point(16, 80)
        Me.lblDeduction.Name = "lblDeduction"
        Me.lblDeduction.Size = New System.Drawing.Size(88, 16)
        Me.lblDeduction.TabIndex = 75
        Me.lblDeduction.Text = "Deduction Pct:"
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
        'txtClassID
        '
        Me.txtClassID.Location = New System.Drawing.Point(104, 8)
        Me.txtClassID.MaxLength = 2
        Me.txtClassID.Name = "txtClassID"
        Me.txtClassID.Size = New System.Drawing.Size(24, 20)
        Me.txtClassID.TabIndex = 1
        Me.txtClassID.Text = ""
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCode.Location = New System.Drawing.Point(16, 16)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(56, 16)
        Me.lblCode.TabIndex = 73
        Me.lblCode.Text = "Class ID:"
        '
        'lblTimber
        '
        Me.lblTimber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimber.Location = New System.Drawing.Point(208, 80)
        Me.lblTimber.Name = "lblTimber"
        Me.lblTimber.Size = New System.Drawing.Size(48, 16)
        Me.lblTimber.TabIndex = 77
        Me.lblTimber.Text = "Timber:"
        '
        'chkTimber
        '
        Me.chkTimber.Location = New System.Drawing.Point(256, 72)
        Me.chkTimber.Name = "chkTimber"
        Me.chkTimber.Size = New System.Drawing.Size(16, 24)
        Me.chkTimber.TabIndex = 4
        '
        'cmbDeduction
        '
        Me.cmbDeduction.AllowDrop = True
        Me.cmbDeduction.Location = New System.Drawing.Point(104, 72)
        Me.cmbDeduction.Name = "cmbDeduction"
        Me.cmbDeduction.Size = New System.Drawing.Size(64, 21)
        Me.cmbDeduction.TabIndex = 3
        '
        'mnuTreeClasses
        '
        Me.mnuTreeClasses.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmSave, Me.itmCancel, Me.itmDelete, Me.itmReset, Me.itmClose})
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
        'frmTreeClasses
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(0, 180, 70)
        Me.ClientSize = New System.Drawing.Size(608, 278)
        Me.Controls.Add(Me.cmbDeduction)
        Me.Controls.Add(Me.chkTimber)
        Me.Controls.Add(Me.lblTimber)
        Me.Controls.Add(Me.lblDeduction)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtClassID)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.grdTreeClasses)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuTreeClasses
        Me.MinimizeBox = False
        Me.Name = "frmTreeClasses"
        Me.Text = "Maintenance for Tree Classes"
        CType(Me.grdTreeClasses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
