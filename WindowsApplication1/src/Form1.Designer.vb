<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.RaldeVan4 = New MyControls.NordeNor.RaldeVan()
        Me.RaldeVan3 = New MyControls.NordeNor.RaldeVan()
        Me.RaldeVan2 = New MyControls.NordeNor.RaldeVan()
        Me.RaldeVan1 = New MyControls.NordeNor.RaldeVan()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New MyControls.NordeNor.SHDataGridViewTextBoxColumn()
        Me.Column3 = New MyControls.NordeNor.SHDataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(107, 395)
        Me.Button3.Margin = New System.Windows.Forms.Padding(2)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(73, 30)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Save"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'RaldeVan4
        '
        Me.RaldeVan4.AllowNegative = False
        Me.RaldeVan4.AllowNull = False
        Me.RaldeVan4.Highlight = False
        Me.RaldeVan4.HighlightColor = System.Drawing.Color.Empty
        Me.RaldeVan4.InputType = MyControls.NordeNor.RaldeVan.Inputs.DateType
        Me.RaldeVan4.Location = New System.Drawing.Point(23, 347)
        Me.RaldeVan4.Margin = New System.Windows.Forms.Padding(2)
        Me.RaldeVan4.Name = "RaldeVan4"
        Me.RaldeVan4.OnFocusSelText = False
        Me.RaldeVan4.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RaldeVan4.SelectedBackColor = System.Drawing.Color.Empty
        Me.RaldeVan4.Separator = False
        Me.RaldeVan4.ShortcutsEnabled = False
        Me.RaldeVan4.ShowTooltip = False
        Me.RaldeVan4.Size = New System.Drawing.Size(157, 20)
        Me.RaldeVan4.TabIndex = 9
        '
        'RaldeVan3
        '
        Me.RaldeVan3.AllowNegative = False
        Me.RaldeVan3.AllowNull = False
        Me.RaldeVan3.Highlight = False
        Me.RaldeVan3.HighlightColor = System.Drawing.Color.Empty
        Me.RaldeVan3.InputType = MyControls.NordeNor.RaldeVan.Inputs.Decimals
        Me.RaldeVan3.Location = New System.Drawing.Point(23, 324)
        Me.RaldeVan3.Margin = New System.Windows.Forms.Padding(2)
        Me.RaldeVan3.Name = "RaldeVan3"
        Me.RaldeVan3.OnFocusSelText = False
        Me.RaldeVan3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RaldeVan3.SelectedBackColor = System.Drawing.Color.Empty
        Me.RaldeVan3.Separator = False
        Me.RaldeVan3.ShortcutsEnabled = False
        Me.RaldeVan3.ShowTooltip = False
        Me.RaldeVan3.Size = New System.Drawing.Size(157, 20)
        Me.RaldeVan3.TabIndex = 8
        '
        'RaldeVan2
        '
        Me.RaldeVan2.AllowNegative = True
        Me.RaldeVan2.AllowNull = False
        Me.RaldeVan2.Highlight = False
        Me.RaldeVan2.HighlightColor = System.Drawing.Color.Empty
        Me.RaldeVan2.InputType = MyControls.NordeNor.RaldeVan.Inputs.PersionType
        Me.RaldeVan2.Location = New System.Drawing.Point(23, 301)
        Me.RaldeVan2.Margin = New System.Windows.Forms.Padding(2)
        Me.RaldeVan2.Name = "RaldeVan2"
        Me.RaldeVan2.OnFocusSelText = False
        Me.RaldeVan2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RaldeVan2.SelectedBackColor = System.Drawing.Color.Empty
        Me.RaldeVan2.Separator = True
        Me.RaldeVan2.ShortcutsEnabled = False
        Me.RaldeVan2.ShowTooltip = False
        Me.RaldeVan2.Size = New System.Drawing.Size(157, 20)
        Me.RaldeVan2.TabIndex = 7
        '
        'RaldeVan1
        '
        Me.RaldeVan1.AllowNegative = True
        Me.RaldeVan1.AllowNull = False
        Me.RaldeVan1.Highlight = False
        Me.RaldeVan1.HighlightColor = System.Drawing.Color.Empty
        Me.RaldeVan1.InputType = MyControls.NordeNor.RaldeVan.Inputs.Decimals
        Me.RaldeVan1.Location = New System.Drawing.Point(23, 278)
        Me.RaldeVan1.Name = "RaldeVan1"
        Me.RaldeVan1.OnFocusSelText = False
        Me.RaldeVan1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RaldeVan1.SelectedBackColor = System.Drawing.Color.Empty
        Me.RaldeVan1.Separator = True
        Me.RaldeVan1.ShortcutsEnabled = False
        Me.RaldeVan1.ShowTooltip = False
        Me.RaldeVan1.Size = New System.Drawing.Size(157, 20)
        Me.RaldeVan1.TabIndex = 1
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column4})
        Me.DataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(628, 250)
        Me.DataGridView1.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AllowNegative = True
        Me.Column1.AllowNull = False
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column1.HeaderText = "Column1"
        Me.Column1.InputType = MyControls.NordeNor.RaldeVan.Inputs.Decimals
        Me.Column1.Name = "Column1"
        Me.Column1.Separator = True
        Me.Column1.Width = 150
        '
        'Column3
        '
        Me.Column3.AllowNegative = False
        Me.Column3.AllowNull = False
        Me.Column3.HeaderText = "Column3"
        Me.Column3.InputType = MyControls.NordeNor.RaldeVan.Inputs.DateType
        Me.Column3.Name = "Column3"
        Me.Column3.Separator = True
        Me.Column3.Width = 150
        '
        'Column4
        '
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(658, 436)
        Me.Controls.Add(Me.RaldeVan4)
        Me.Controls.Add(Me.RaldeVan3)
        Me.Controls.Add(Me.RaldeVan2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.RaldeVan1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents RaldeVan1 As MyControls.NordeNor.RaldeVan
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents RaldeVan2 As MyControls.NordeNor.RaldeVan
    Friend WithEvents RaldeVan3 As MyControls.NordeNor.RaldeVan
    Friend WithEvents RaldeVan4 As MyControls.NordeNor.RaldeVan
    Friend WithEvents Column1 As MyControls.NordeNor.SHDataGridViewTextBoxColumn
    Friend WithEvents Column3 As MyControls.NordeNor.SHDataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
