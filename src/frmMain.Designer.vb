<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bOpen1 = New System.Windows.Forms.Button()
        Me.cbxCol1 = New System.Windows.Forms.ComboBox()
        Me.lRows1 = New System.Windows.Forms.Label()
        Me.AxSpreadsheet1 = New AxOWC11.AxSpreadsheet()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bOpen2 = New System.Windows.Forms.Button()
        Me.cbxCol2 = New System.Windows.Forms.ComboBox()
        Me.lRows2 = New System.Windows.Forms.Label()
        Me.AxSpreadsheet2 = New AxOWC11.AxSpreadsheet()
        Me.rbViewAll = New System.Windows.Forms.RadioButton()
        Me.rbMatched = New System.Windows.Forms.RadioButton()
        Me.cbxValues = New System.Windows.Forms.ComboBox()
        Me.bPivot = New System.Windows.Forms.Button()
        Me.bNames = New System.Windows.Forms.Button()
        Me.dlgOpen = New System.Windows.Forms.OpenFileDialog()
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxSpreadsheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Spreadsheet 1"
        '
        'bOpen1
        '
        Me.bOpen1.Location = New System.Drawing.Point(12, 28)
        Me.bOpen1.Name = "bOpen1"
        Me.bOpen1.Size = New System.Drawing.Size(75, 23)
        Me.bOpen1.TabIndex = 1
        Me.bOpen1.Text = "Open..."
        Me.bOpen1.UseVisualStyleBackColor = True
        '
        'cbxCol1
        '
        Me.cbxCol1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCol1.FormattingEnabled = True
        Me.cbxCol1.Location = New System.Drawing.Point(93, 29)
        Me.cbxCol1.Name = "cbxCol1"
        Me.cbxCol1.Size = New System.Drawing.Size(150, 21)
        Me.cbxCol1.TabIndex = 2
        '
        'lRows1
        '
        Me.lRows1.AutoSize = True
        Me.lRows1.Location = New System.Drawing.Point(250, 33)
        Me.lRows1.Name = "lRows1"
        Me.lRows1.Size = New System.Drawing.Size(0, 13)
        Me.lRows1.TabIndex = 3
        '
        'AxSpreadsheet1
        '
        Me.AxSpreadsheet1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.AxSpreadsheet1.DataSource = Nothing
        Me.AxSpreadsheet1.Location = New System.Drawing.Point(12, 58)
        Me.AxSpreadsheet1.Name = "AxSpreadsheet1"
        Me.AxSpreadsheet1.Size = New System.Drawing.Size(430, 400)
        Me.AxSpreadsheet1.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(454, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Spreadsheet 2"
        '
        'bOpen2
        '
        Me.bOpen2.Location = New System.Drawing.Point(454, 28)
        Me.bOpen2.Name = "bOpen2"
        Me.bOpen2.Size = New System.Drawing.Size(75, 23)
        Me.bOpen2.TabIndex = 6
        Me.bOpen2.Text = "Open..."
        Me.bOpen2.UseVisualStyleBackColor = True
        '
        'cbxCol2
        '
        Me.cbxCol2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCol2.FormattingEnabled = True
        Me.cbxCol2.Location = New System.Drawing.Point(535, 29)
        Me.cbxCol2.Name = "cbxCol2"
        Me.cbxCol2.Size = New System.Drawing.Size(150, 21)
        Me.cbxCol2.TabIndex = 7
        '
        'lRows2
        '
        Me.lRows2.AutoSize = True
        Me.lRows2.Location = New System.Drawing.Point(692, 33)
        Me.lRows2.Name = "lRows2"
        Me.lRows2.Size = New System.Drawing.Size(0, 13)
        Me.lRows2.TabIndex = 8
        '
        'AxSpreadsheet2
        '
        Me.AxSpreadsheet2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AxSpreadsheet2.DataSource = Nothing
        Me.AxSpreadsheet2.Location = New System.Drawing.Point(454, 58)
        Me.AxSpreadsheet2.Name = "AxSpreadsheet2"
        Me.AxSpreadsheet2.Size = New System.Drawing.Size(430, 400)
        Me.AxSpreadsheet2.TabIndex = 9
        '
        'rbViewAll
        '
        Me.rbViewAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rbViewAll.AutoSize = True
        Me.rbViewAll.Checked = True
        Me.rbViewAll.Location = New System.Drawing.Point(12, 470)
        Me.rbViewAll.Name = "rbViewAll"
        Me.rbViewAll.Size = New System.Drawing.Size(64, 17)
        Me.rbViewAll.TabIndex = 10
        Me.rbViewAll.TabStop = True
        Me.rbViewAll.Text = "View All"
        Me.rbViewAll.UseVisualStyleBackColor = True
        '
        'rbMatched
        '
        Me.rbMatched.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rbMatched.AutoSize = True
        Me.rbMatched.Location = New System.Drawing.Point(90, 470)
        Me.rbMatched.Name = "rbMatched"
        Me.rbMatched.Size = New System.Drawing.Size(67, 17)
        Me.rbMatched.TabIndex = 11
        Me.rbMatched.Text = "Matched"
        Me.rbMatched.UseVisualStyleBackColor = True
        '
        'cbxValues
        '
        Me.cbxValues.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbxValues.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxValues.FormattingEnabled = True
        Me.cbxValues.Location = New System.Drawing.Point(170, 469)
        Me.cbxValues.Name = "cbxValues"
        Me.cbxValues.Size = New System.Drawing.Size(200, 21)
        Me.cbxValues.TabIndex = 12
        '
        'bPivot
        '
        Me.bPivot.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bPivot.Enabled = False
        Me.bPivot.Location = New System.Drawing.Point(594, 466)
        Me.bPivot.Name = "bPivot"
        Me.bPivot.Size = New System.Drawing.Size(140, 25)
        Me.bPivot.TabIndex = 13
        Me.bPivot.Text = "Pivot Table Wizard"
        Me.bPivot.UseVisualStyleBackColor = True
        '
        'bNames
        '
        Me.bNames.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bNames.Enabled = False
        Me.bNames.Location = New System.Drawing.Point(744, 466)
        Me.bNames.Name = "bNames"
        Me.bNames.Size = New System.Drawing.Size(140, 25)
        Me.bNames.TabIndex = 14
        Me.bNames.Text = "Names Matching Tool"
        Me.bNames.UseVisualStyleBackColor = True
        '
        'dlgOpen
        '
        Me.dlgOpen.Filter = "XML Spreadsheet (*.xml)|*.xml|All Files (*.*)|*.*"
        Me.dlgOpen.Title = "Open Spreadsheet"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(896, 503)
        Me.Controls.Add(Me.bNames)
        Me.Controls.Add(Me.bPivot)
        Me.Controls.Add(Me.cbxValues)
        Me.Controls.Add(Me.rbMatched)
        Me.Controls.Add(Me.rbViewAll)
        Me.Controls.Add(Me.AxSpreadsheet2)
        Me.Controls.Add(Me.lRows2)
        Me.Controls.Add(Me.cbxCol2)
        Me.Controls.Add(Me.bOpen2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.AxSpreadsheet1)
        Me.Controls.Add(Me.lRows1)
        Me.Controls.Add(Me.cbxCol1)
        Me.Controls.Add(Me.bOpen1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Reconciliation"
        CType(Me.AxSpreadsheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxSpreadsheet2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bOpen1 As System.Windows.Forms.Button
    Friend WithEvents cbxCol1 As System.Windows.Forms.ComboBox
    Friend WithEvents lRows1 As System.Windows.Forms.Label
    Friend WithEvents AxSpreadsheet1 As AxOWC11.AxSpreadsheet
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents bOpen2 As System.Windows.Forms.Button
    Friend WithEvents cbxCol2 As System.Windows.Forms.ComboBox
    Friend WithEvents lRows2 As System.Windows.Forms.Label
    Friend WithEvents AxSpreadsheet2 As AxOWC11.AxSpreadsheet
    Friend WithEvents rbViewAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbMatched As System.Windows.Forms.RadioButton
    Friend WithEvents cbxValues As System.Windows.Forms.ComboBox
    Friend WithEvents bPivot As System.Windows.Forms.Button
    Friend WithEvents bNames As System.Windows.Forms.Button
    Friend WithEvents dlgOpen As System.Windows.Forms.OpenFileDialog

End Class
