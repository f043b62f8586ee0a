<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnitOfMeasure
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkMetric As System.Windows.Forms.CheckBox
    Friend WithEvents lblMetric As System.Windows.Forms.Label
    Friend WithEvents lblFormula As System.Windows.Forms.Label
    Friend WithEvents lstFormula As System.Windows.Forms.ListBox
    Friend WithEvents mnuUnitOfMeasure As System.Windows.Forms.MainMenu
    Friend WithEvents itmSave As System.Windows.Forms.MenuItem
    Friend WithEvents itmReset As System.Windows.Forms.MenuItem
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    Friend WithEvents btnUserDefined As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUnitOfMeasure))
        Me.chkMetric = New System.Windows.Forms.CheckBox
        Me.lblMetric = New System.Windows.Forms.Label
        Me.lblFormula = New System.Windows.Forms.Label
        Me.lstFormula = New System.Windows.Forms.ListBox
        Me.mnuUnitOfMeasure = New System.Windows.Forms.MainMenu
        Me.itmSave = New System.Windows.Forms.MenuItem
        Me.itmReset = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        Me.btnUserDefined = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chkMetric
        '
        Me.chkMetric.Enabled = False
        Me.chkMetric.Location = New System.Drawing.Point(64, 40)
        Me.chkMetric.Name = "chkMetric"
        Me.chkMetric.Size = New System.Drawing.Size(24, 24)
        Me.chkMetric.TabIndex = 2
        Me.chkMetric.Visible = False
        '
        'lblMetric
        '
        Me.lblMetric.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMetric.Location = New System.Drawing.Point(8, 48)
        Me.lblMetric.Name = "lblMetric"
        Me.lblMetric.Size = New System.Drawing.Size(48, 16)
        Me.lblMetric.TabIndex = 17
        Me.lblMetric.Text = "Metric"
        Me.lblMetric.Visible = False
        '
        'lblFormula
        '
        Me.lblFormula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormula.Location = New System.Drawing.Point(32, 16)
        Me.lblFormula.Name = "lblFormula"
        Me.lblFormula.Size = New System.Drawing.Size(56, 16)
        Me.lblFormula.TabIndex = 18
        Me.lblFormula.Text = "Formula:"
        '
        'lstFormula
        '
        Me.lstFormula.Location = New System.Drawing.Point(96, 16)
        Me.lstFormula.Name = "lstFormula"
        Me.lstFormula.Size = New System.Drawing.Size(288, 95)
        Me.lstFormula.TabIndex = 1
        '
        'mnuUnitOfMeasure
        '
        Me.mnuUnitOfMeasure.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmSave, Me.itmReset, Me.itmClose})
        '
        'itmSave
        '
        Me.itmSave.Index = 0
        Me.itmSave.Text = "&Save"
        '
        'itmReset
        '
        Me.itmReset.Index = 1
        Me.itmReset.Text = "&Reset"
        '
        'itmClose
        '
        Me.itmClose.Index = 2
        Me.itmClose.Text = "C&lose"
        '
        'btnUserDefined
        '
        Me.btnUserDefined.BackColor = System.Drawing.Color.LightGray
        Me.btnUserDefined.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUserDefined.Location = New System.Drawing.Point(8, 88)
        Me.btnUserDefined.Name = "btnUserDefined"
        Me.btnUserDefined.Size = New System.Drawing.Size(80, 24)
        Me.btnUserDefined.TabIndex = 3
        Me.btnUserDefined.Text = "User Defined"
        '
        'frmUnitOfMeasure
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 129)
        Me.Controls.Add(Me.btnUserDefined)
        Me.Controls.Add(Me.lstFormula)
        Me.Controls.Add(Me.lblFormula)
        Me.Controls.Add(Me.lblMetric)
        Me.Controls.Add(Me.chkMetric)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuUnitOfMeasure
        Me.MinimizeBox = False
        Me.Name = "frmUnitOfMeasure"
        Me.Text = "Maintenance for Unit of Measure"
        Me.ResumeLayout(False)

    End Sub

End Class
