<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopying
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents fldrBrowse As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents itmExport As System.Windows.Forms.MenuItem
    Friend WithEvents itmClose As System.Windows.Forms.MenuItem
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents lblExportType As System.Windows.Forms.Label
    Friend WithEvents radExportXML As System.Windows.Forms.RadioButton
    Friend WithEvents radExportCSV As System.Windows.Forms.RadioButton
    Friend WithEvents radExportTXT As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCopying))
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.fldrBrowse = New System.Windows.Forms.FolderBrowserDialog
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.itmExport = New System.Windows.Forms.MenuItem
        Me.itmClose = New System.Windows.Forms.MenuItem
        Me.lblInstructions = New System.Windows.Forms.Label
        Me.lblExportType = New System.Windows.Forms.Label
        Me.radExportXML = New System.Windows.Forms.RadioButton
        Me.radExportCSV = New System.Windows.Forms.RadioButton
        Me.radExportTXT = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(80, 11)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.ReadOnly = True
        Me.txtLocation.Size = New System.Drawing.Size(544, 20)
        Me.txtLocation.TabIndex = 26
        '
        'lblLocation
        '
        Me.lblLocation.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocation.Location = New System.Drawing.Point(20, 19)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(52, 16)
        Me.lblLocation.TabIndex = 25
        Me.lblLocation.Text = "Copy to"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.itmExport, Me.itmClose})
        '
        'itmExport
        '
        Me.itmExport.Index = 0
        Me.itmExport.Text = "&Export"
        '
        'itmClose
        '
        Me.itmClose.Index = 1
        Me.itmClose.Text = "C&lose"
        '
        'lblInstructions
        '
        Me.lblInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstructions.Location = New System.Drawing.Point(20, 83)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.Size = New System.Drawing.Size(608, 56)
        Me.lblInstructions.TabIndex = 27
        '
        'lblExportType
        '
        Me.lblExportType.AutoSize = True
        Me.lblExportType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExportType.Location = New System.Drawing.Point(20, 52)
        Me.lblExportType.Name = "lblExportType"
        Me.lblExportType.Size = New System.Drawing.Size(58, 13)
        Me.lblExportType.TabIndex = 28
        Me.lblExportType.Text = "Export to"
        '
        'radExportXML
        '
        Me.radExportXML.AutoSize = True
        Me.radExportXML.Checked = True
        Me.radExportXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radExportXML.Location = New System.Drawing.Point(150, 48)
        Me.radExportXML.Name = "radExportXML"
        Me.radExportXML.Size = New System.Drawing.Size(50, 17)
        Me.radExportXML.TabIndex = 29
        Me.radExportXML.TabStop = True
        Me.radExportXML.Text = "XML"
        Me.radExportXML.UseVisualStyleBackColor = True
        '
        'radExportCSV
        '
        Me.radExportCSV.AutoSize = True
        Me.radExportCSV.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radExportCSV.Location = New System.Drawing.Point(272, 48)
        Me.radExportCSV.Name = "radExportCSV"
        Me.radExportCSV.Size = New System.Drawing.Size(149, 17)
        Me.radExportCSV.TabIndex = 30
        Me.radExportCSV.Text = "Comma Delimited CSV"
        Me.radExportCSV.UseVisualStyleBackColor = True
        '
        'radExportTXT
        '
        Me.radExportTXT.AutoSize = True
        Me.radExportTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radExportTXT.Location = New System.Drawing.Point(493, 48)
        Me.radExportTXT.Name = "radExportTXT"
        Me.radExportTXT.Size = New System.Drawing.Size(131, 17)
        Me.radExportTXT.TabIndex = 31
        Me.radExportTXT.Text = "Tab Delimited TXT"
        Me.radExportTXT.UseVisualStyleBackColor = True
        '
        'frmCopying
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(70, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(648, 153)
        Me.Controls.Add(Me.radExportTXT)
        Me.Controls.Add(Me.radExportCSV)
        Me.Controls.Add(Me.radExportXML)
        Me.Controls.Add(Me.lblExportType)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.lblLocation)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmCopying"
        Me.Text = "Export of ForestStats Data Files"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
