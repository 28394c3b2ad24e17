<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNameLog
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNameLog))
        Me.bPrint1 = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bSave1 = New System.Windows.Forms.Button
        Me.AxSpreadsheet1 = New AxOWC11.AxSpreadsheet
        Me.ttOpen1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgSave = New System.Windows.Forms.SaveFileDialog
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bPrint1
        '
        Me.bPrint1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bPrint1.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.bPrint1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bPrint1.ImageIndex = 4
        Me.bPrint1.ImageList = Me.ImageList1
        Me.bPrint1.Location = New System.Drawing.Point(35, 12)
        Me.bPrint1.Name = "bPrint1"
        Me.bPrint1.Size = New System.Drawing.Size(26, 26)
        Me.bPrint1.TabIndex = 42
        Me.ttOpen1.SetToolTip(Me.bPrint1, "Print Log")
        Me.bPrint1.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "btnOpen.bmp")
        Me.ImageList1.Images.SetKeyName(1, "btnSave.bmp")
        Me.ImageList1.Images.SetKeyName(2, "calc.ico")
        Me.ImageList1.Images.SetKeyName(3, "btnHideShow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "btnPrint.bmp")
        Me.ImageList1.Images.SetKeyName(5, "btnEMail.bmp")
        Me.ImageList1.Images.SetKeyName(6, "btnComments.bmp")
        '
        'bSave1
        '
        Me.bSave1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.bSave1.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.bSave1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bSave1.ImageIndex = 1
        Me.bSave1.ImageList = Me.ImageList1
        Me.bSave1.Location = New System.Drawing.Point(10, 12)
        Me.bSave1.Name = "bSave1"
        Me.bSave1.Size = New System.Drawing.Size(26, 26)
        Me.bSave1.TabIndex = 41
        Me.ttOpen1.SetToolTip(Me.bSave1, "Save Log")
        Me.bSave1.UseVisualStyleBackColor = True
        '
        'AxSpreadsheet1
        '
        Me.AxSpreadsheet1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxSpreadsheet1.DataSource = Nothing
        Me.AxSpreadsheet1.Enabled = True
        Me.AxSpreadsheet1.Location = New System.Drawing.Point(10, 44)
        Me.AxSpreadsheet1.Name = "AxSpreadsheet1"
        Me.AxSpreadsheet1.OcxState = CType(resources.GetObject("AxSpreadsheet1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxSpreadsheet1.Size = New System.Drawing.Size(760, 385)
        Me.AxSpreadsheet1.TabIndex = 40
        '
        'dlgSave
        '
        Me.dlgSave.DefaultExt = "xls"
        Me.dlgSave.Filter = "MS Excel Files (*.xls)|*.xls"
        Me.dlgSave.RestoreDirectory = True
        Me.dlgSave.Title = "Save Workbook"
        '
        'frmNameLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(782, 441)
        Me.Controls.Add(Me.bPrint1)
        Me.Controls.Add(Me.bSave1)
        Me.Controls.Add(Me.AxSpreadsheet1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNameLog"
        Me.Text = "Names Update Log"
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bPrint1 As System.Windows.Forms.Button
    Friend WithEvents bSave1 As System.Windows.Forms.Button
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ttOpen1 As System.Windows.Forms.ToolTip
    Friend WithEvents dlgSave As System.Windows.Forms.SaveFileDialog
End Class
