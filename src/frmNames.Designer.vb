<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNames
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNames))
        Me.tMainValue = New System.Windows.Forms.TextBox
        Me.lSelectedValue = New System.Windows.Forms.Label
        Me.dbg2 = New System.Windows.Forms.DataGridView
        Me.dbg1 = New System.Windows.Forms.DataGridView
        Me.cbxCol2 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbxCol1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.bFind = New System.Windows.Forms.Button
        Me.bUpdate1 = New System.Windows.Forms.Button
        Me.bSetEtalon1 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.bSetEtalon2 = New System.Windows.Forms.Button
        Me.bUpdate2 = New System.Windows.Forms.Button
        Me.bUpdateBoth = New System.Windows.Forms.Button
        CType(Me.dbg2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dbg1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tMainValue
        '
        Me.tMainValue.Location = New System.Drawing.Point(60, 209)
        Me.tMainValue.Name = "tMainValue"
        Me.tMainValue.Size = New System.Drawing.Size(571, 20)
        Me.tMainValue.TabIndex = 27
        '
        'lSelectedValue
        '
        Me.lSelectedValue.AutoSize = True
        Me.lSelectedValue.Location = New System.Drawing.Point(14, 212)
        Me.lSelectedValue.Name = "lSelectedValue"
        Me.lSelectedValue.Size = New System.Drawing.Size(40, 13)
        Me.lSelectedValue.TabIndex = 26
        Me.lSelectedValue.Text = "Etalon:"
        '
        'dbg2
        '
        Me.dbg2.AllowUserToAddRows = False
        Me.dbg2.AllowUserToDeleteRows = False
        Me.dbg2.AllowUserToResizeColumns = False
        Me.dbg2.AllowUserToResizeRows = False
        Me.dbg2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dbg2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dbg2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dbg2.Location = New System.Drawing.Point(12, 270)
        Me.dbg2.MultiSelect = False
        Me.dbg2.Name = "dbg2"
        Me.dbg2.RowHeadersVisible = False
        Me.dbg2.Size = New System.Drawing.Size(619, 162)
        Me.dbg2.TabIndex = 25
        '
        'dbg1
        '
        Me.dbg1.AllowUserToAddRows = False
        Me.dbg1.AllowUserToDeleteRows = False
        Me.dbg1.AllowUserToResizeColumns = False
        Me.dbg1.AllowUserToResizeRows = False
        Me.dbg1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dbg1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dbg1.Location = New System.Drawing.Point(12, 57)
        Me.dbg1.MultiSelect = False
        Me.dbg1.Name = "dbg1"
        Me.dbg1.RowHeadersVisible = False
        Me.dbg1.Size = New System.Drawing.Size(619, 142)
        Me.dbg1.TabIndex = 24
        '
        'cbxCol2
        '
        Me.cbxCol2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbxCol2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbxCol2.FormattingEnabled = True
        Me.cbxCol2.Location = New System.Drawing.Point(195, 26)
        Me.cbxCol2.Name = "cbxCol2"
        Me.cbxCol2.Size = New System.Drawing.Size(177, 21)
        Me.cbxCol2.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label2.Location = New System.Drawing.Point(191, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Spreadsheet 2 Columns"
        '
        'cbxCol1
        '
        Me.cbxCol1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.cbxCol1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbxCol1.FormattingEnabled = True
        Me.cbxCol1.Location = New System.Drawing.Point(12, 26)
        Me.cbxCol1.Name = "cbxCol1"
        Me.cbxCol1.Size = New System.Drawing.Size(177, 21)
        Me.cbxCol1.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Spreadsheet 1 Columns"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(637, 26)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(123, 19)
        Me.ProgressBar1.TabIndex = 28
        Me.ProgressBar1.Visible = False
        '
        'bFind
        '
        Me.bFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bFind.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bFind.Location = New System.Drawing.Point(637, 57)
        Me.bFind.Name = "bFind"
        Me.bFind.Size = New System.Drawing.Size(123, 25)
        Me.bFind.TabIndex = 29
        Me.bFind.Text = "Find Similar"
        Me.bFind.UseVisualStyleBackColor = True
        '
        'bUpdate1
        '
        Me.bUpdate1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bUpdate1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bUpdate1.Location = New System.Drawing.Point(637, 150)
        Me.bUpdate1.Name = "bUpdate1"
        Me.bUpdate1.Size = New System.Drawing.Size(123, 25)
        Me.bUpdate1.TabIndex = 30
        Me.bUpdate1.Text = "Update Spreadsheet 1"
        Me.bUpdate1.UseVisualStyleBackColor = True
        '
        'bSetEtalon1
        '
        Me.bSetEtalon1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSetEtalon1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bSetEtalon1.Location = New System.Drawing.Point(637, 88)
        Me.bSetEtalon1.Name = "bSetEtalon1"
        Me.bSetEtalon1.Size = New System.Drawing.Size(123, 25)
        Me.bSetEtalon1.TabIndex = 31
        Me.bSetEtalon1.Text = "Set as Etalon"
        Me.bSetEtalon1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(637, 119)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(123, 25)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "Replace with Etalon"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Location = New System.Drawing.Point(637, 301)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(123, 25)
        Me.Button2.TabIndex = 36
        Me.Button2.Text = "Replace with Etalon"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'bSetEtalon2
        '
        Me.bSetEtalon2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSetEtalon2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bSetEtalon2.Location = New System.Drawing.Point(637, 270)
        Me.bSetEtalon2.Name = "bSetEtalon2"
        Me.bSetEtalon2.Size = New System.Drawing.Size(123, 25)
        Me.bSetEtalon2.TabIndex = 35
        Me.bSetEtalon2.Text = "Set as Etalon"
        Me.bSetEtalon2.UseVisualStyleBackColor = True
        '
        'bUpdate2
        '
        Me.bUpdate2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bUpdate2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bUpdate2.Location = New System.Drawing.Point(637, 332)
        Me.bUpdate2.Name = "bUpdate2"
        Me.bUpdate2.Size = New System.Drawing.Size(123, 25)
        Me.bUpdate2.TabIndex = 34
        Me.bUpdate2.Text = "Update Spreadsheet 2"
        Me.bUpdate2.UseVisualStyleBackColor = True
        '
        'bUpdateBoth
        '
        Me.bUpdateBoth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bUpdateBoth.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.bUpdateBoth.Location = New System.Drawing.Point(637, 200)
        Me.bUpdateBoth.Name = "bUpdateBoth"
        Me.bUpdateBoth.Size = New System.Drawing.Size(123, 40)
        Me.bUpdateBoth.TabIndex = 37
        Me.bUpdateBoth.Text = "Update Spreadsheet 1 and Spreadsheet 2"
        Me.bUpdateBoth.UseVisualStyleBackColor = True
        '
        'frmNames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 444)
        Me.Controls.Add(Me.bUpdateBoth)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.bSetEtalon2)
        Me.Controls.Add(Me.bUpdate2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.bSetEtalon1)
        Me.Controls.Add(Me.bUpdate1)
        Me.Controls.Add(Me.bFind)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.tMainValue)
        Me.Controls.Add(Me.lSelectedValue)
        Me.Controls.Add(Me.dbg2)
        Me.Controls.Add(Me.dbg1)
        Me.Controls.Add(Me.cbxCol2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbxCol1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNames"
        Me.Text = "Names Matching Tool"
        CType(Me.dbg2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dbg1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tMainValue As System.Windows.Forms.TextBox
    Friend WithEvents lSelectedValue As System.Windows.Forms.Label
    Friend WithEvents dbg2 As System.Windows.Forms.DataGridView
    Friend WithEvents dbg1 As System.Windows.Forms.DataGridView
    Friend WithEvents cbxCol2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxCol1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents bFind As System.Windows.Forms.Button
    Friend WithEvents bUpdate1 As System.Windows.Forms.Button
    Friend WithEvents bSetEtalon1 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents bSetEtalon2 As System.Windows.Forms.Button
    Friend WithEvents bUpdate2 As System.Windows.Forms.Button
    Friend WithEvents bUpdateBoth As System.Windows.Forms.Button
End Class
