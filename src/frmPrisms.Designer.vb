Partial Class frmPrisms

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents grdPrisms As System.Windows.Forms.DataGrid
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrisms))
        Me.grdPrisms = New System.Windows.Forms.DataGrid
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.itmClose = New System.Windows.Forms.MenuItem
        CType(Me.grdPrisms, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdPrisms
        '
        Me.grdPrisms.DataMember = ""
        Me.grdPrisms.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdPrisms.Location = New System.Drawing.Point(16, 16)
        Me.grdPrisms.Name = "grdPrisms"
        Me.grdPrisms.PreferredColumnWidth = 160
        Me.grdPrisms.ReadOnly = True
        Me.grdPrisms.Size = New System.Drawing.Size(376, 240)
        Me.grdPrisms.TabIndex = 16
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
        'frmPrisms
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(408, 266)
        Me.Controls.Add(Me.grdPrisms)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmPrisms"
        Me.Text = "Reference for Prisms"
        CType(Me.grdPrisms, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
