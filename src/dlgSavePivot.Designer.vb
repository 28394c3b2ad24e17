<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSavePivot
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(dlgSavePivot))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.rbNewWorkbook = New System.Windows.Forms.RadioButton()
        Me.rbExWorkbook = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rbSpreadsheet1 = New System.Windows.Forms.RadioButton()
        Me.rbSpreadsheet2 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tWorksheetName = New System.Windows.Forms.TextBox()
        Me.ax1 = New AxOWC11.AxSpreadsheet()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.ax1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(229, 180)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Save"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'rbNewWorkbook
        '
        Me.rbNewWorkbook.AutoSize = True
        Me.rbNewWorkbook.Checked = True
        Me.rbNewWorkbook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.rbNewWorkbook.Location = New System.Drawing.Point(13, 19)
        Me.rbNewWorkbook.Name = "rbNewWorkbook"
        Me.rbNewWorkbook.Size = New System.Drawing.Size(172, 17)
        Me.rbNewWorkbook.TabIndex = 1
        Me.rbNewWorkbook.TabStop = True
        Me.rbNewWorkbook.Text = "New Spreadsheet on Disk"
        Me.rbNewWorkbook.UseVisualStyleBackColor = True
        '
        'rbExWorkbook
        '
        Me.rbExWorkbook.AutoSize = True
        Me.rbExWorkbook.Location = New System.Drawing.Point(13, 77)
        Me.rbExWorkbook.Name = "rbExWorkbook"
        Me.rbExWorkbook.Size = New System.Drawing.Size(124, 17)
        Me.rbExWorkbook.TabIndex = 2
        Me.rbExWorkbook.Text = "Existing Spreadsheet"
        Me.rbExWorkbook.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "New Worksheet in:"
        '
        'rbSpreadsheet1
        '
        Me.rbSpreadsheet1.AutoSize = True
        Me.rbSpreadsheet1.Location = New System.Drawing.Point(13, 100)
        Me.rbSpreadsheet1.Name = "rbSpreadsheet1"
        Me.rbSpreadsheet1.Size = New System.Drawing.Size(146, 17)
        Me.rbSpreadsheet1.TabIndex = 4
        Me.rbSpreadsheet1.Text = "Main Form Spreadsheet 1"
        Me.rbSpreadsheet1.UseVisualStyleBackColor = True
        '
        'rbSpreadsheet2
        '
        Me.rbSpreadsheet2.AutoSize = True
        Me.rbSpreadsheet2.Location = New System.Drawing.Point(13, 123)
        Me.rbSpreadsheet2.Name = "rbSpreadsheet2"
        Me.rbSpreadsheet2.Size = New System.Drawing.Size(146, 17)
        Me.rbSpreadsheet2.TabIndex = 5
        Me.rbSpreadsheet2.Text = "Main Form Spreadsheet 2"
        Me.rbSpreadsheet2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 151)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "New Worksheet Name:"
        '
        'tWorksheetName
        '
        Me.tWorksheetName.Enabled = False
        Me.tWorksheetName.Location = New System.Drawing.Point(163, 148)
        Me.tWorksheetName.Name = "tWorksheetName"
        Me.tWorksheetName.Size = New System.Drawing.Size(209, 20)
        Me.tWorksheetName.TabIndex = 7
        '
        'ax1
        '
        Me.ax1.DataSource = Nothing
        Me.ax1.Enabled = True
        Me.ax1.Location = New System.Drawing.Point(238, 40)
        Me.ax1.Name = "ax1"
        Me.ax1.OcxState = CType(resources.GetObject("ax1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ax1.Size = New System.Drawing.Size(60, 73)
        Me.ax1.TabIndex = 8
        Me.ax1.Visible = False
        '
        'dlgSavePivot
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 221)
        Me.Controls.Add(Me.ax1)
        Me.Controls.Add(Me.tWorksheetName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbSpreadsheet2)
        Me.Controls.Add(Me.rbSpreadsheet1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rbExWorkbook)
        Me.Controls.Add(Me.rbNewWorkbook)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSavePivot"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Pivot Table"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.ax1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents rbNewWorkbook As System.Windows.Forms.RadioButton
    Friend WithEvents rbExWorkbook As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbSpreadsheet1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbSpreadsheet2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tWorksheetName As System.Windows.Forms.TextBox
    Friend WithEvents ax1 As AxOWC11.AxSpreadsheet

End Class
