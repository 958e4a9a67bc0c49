<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MonthEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.MTUBPeriodDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataSet2 = New TEDHistoryEditor.DataSet2()
        Me.MyDataGridView1 = New TEDHistoryEditor.MyDataGridView()
        Me.IDDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TimeStampDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PowerDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FixedCharge = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MinChargeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DemandChargeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DemandChargePPADataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DemandChargeTimeDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DemandChargeTOUDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        CType(Me.MTUBPeriodDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MyDataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(863, 148)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(83, 36)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(123, 148)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(83, 36)
        Me.btnQuit.TabIndex = 2
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'MTUBPeriodDataBindingSource
        '
        Me.MTUBPeriodDataBindingSource.DataMember = "MTUBPeriodData"
        Me.MTUBPeriodDataBindingSource.DataSource = Me.DataSet2
        '
        'DataSet2
        '
        Me.DataSet2.DataSetName = "DataSet2"
        Me.DataSet2.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'MyDataGridView1
        '
        Me.MyDataGridView1.AllowUserToAddRows = False
        Me.MyDataGridView1.AllowUserToDeleteRows = False
        Me.MyDataGridView1.AllowUserToResizeColumns = False
        Me.MyDataGridView1.AutoGenerateColumns = False
        Me.MyDataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MyDataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.MyDataGridView1.ColumnHeadersHeight = 46
        Me.MyDataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.MyDataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IDDataGridViewTextBoxColumn, Me.TimeStampDataGridViewTextBoxColumn, Me.CostDataGridViewTextBoxColumn, Me.FixedCharge, Me.MinChargeDataGridViewTextBoxColumn, Me.DemandChargeDataGridViewTextBoxColumn, Me.DemandChargePPADataGridViewTextBoxColumn, Me.DemandChargeTimeDataGridViewTextBoxColumn, Me.DemandChargeTOUDataGridViewTextBoxColumn, Me.PowerDataGridViewTextBoxColumn})
        Me.MyDataGridView1.DataSource = Me.MTUBPeriodDataBindingSource
        Me.MyDataGridView1.DisableArrowKeys = True
        Me.MyDataGridView1.DisableDownArrow = False
        Me.MyDataGridView1.DisableNavKeys = False
        Me.MyDataGridView1.Location = New System.Drawing.Point(12, 12)
        Me.MyDataGridView1.Name = "MyDataGridView1"
        Me.MyDataGridView1.RowHeadersVisible = False
        Me.MyDataGridView1.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.MyDataGridView1.RowTemplate.Height = 24
        Me.MyDataGridView1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.MyDataGridView1.Size = New System.Drawing.Size(1077, 90)
        Me.MyDataGridView1.TabIndex = 3
        '
        'IDDataGridViewTextBoxColumn
        '
        Me.IDDataGridViewTextBoxColumn.DataPropertyName = "ID"
        Me.IDDataGridViewTextBoxColumn.HeaderText = "ID"
        Me.IDDataGridViewTextBoxColumn.Name = "IDDataGridViewTextBoxColumn"
        Me.IDDataGridViewTextBoxColumn.Visible = False
        '
        'TimeStampDataGridViewTextBoxColumn
        '
        Me.TimeStampDataGridViewTextBoxColumn.DataPropertyName = "TimeStamp"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "MMM yyyy"
        Me.TimeStampDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle1
        Me.TimeStampDataGridViewTextBoxColumn.FillWeight = 140.0!
        Me.TimeStampDataGridViewTextBoxColumn.HeaderText = "Time Stamp"
        Me.TimeStampDataGridViewTextBoxColumn.Name = "TimeStampDataGridViewTextBoxColumn"
        Me.TimeStampDataGridViewTextBoxColumn.ReadOnly = True
        '
        'CostDataGridViewTextBoxColumn
        '
        Me.CostDataGridViewTextBoxColumn.DataPropertyName = "Cost"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "C2"
        Me.CostDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle2
        Me.CostDataGridViewTextBoxColumn.FillWeight = 60.0!
        Me.CostDataGridViewTextBoxColumn.HeaderText = "Cost"
        Me.CostDataGridViewTextBoxColumn.Name = "CostDataGridViewTextBoxColumn"
        '
        'PowerDataGridViewTextBoxColumn
        '
        Me.PowerDataGridViewTextBoxColumn.DataPropertyName = "Power"
        Me.PowerDataGridViewTextBoxColumn.HeaderText = "Power"
        Me.PowerDataGridViewTextBoxColumn.Name = "PowerDataGridViewTextBoxColumn"
        Me.PowerDataGridViewTextBoxColumn.Visible = False
        '
        'FixedCharge
        '
        Me.FixedCharge.DataPropertyName = "FixedCharge"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.FixedCharge.DefaultCellStyle = DataGridViewCellStyle3
        Me.FixedCharge.FillWeight = 60.0!
        Me.FixedCharge.HeaderText = "Fixed Charge"
        Me.FixedCharge.Name = "FixedCharge"
        '
        'MinChargeDataGridViewTextBoxColumn
        '
        Me.MinChargeDataGridViewTextBoxColumn.DataPropertyName = "MinCharge"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.MinChargeDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.MinChargeDataGridViewTextBoxColumn.FillWeight = 60.0!
        Me.MinChargeDataGridViewTextBoxColumn.HeaderText = "Min. Charge"
        Me.MinChargeDataGridViewTextBoxColumn.Name = "MinChargeDataGridViewTextBoxColumn"
        '
        'DemandChargeDataGridViewTextBoxColumn
        '
        Me.DemandChargeDataGridViewTextBoxColumn.DataPropertyName = "DemandCharge"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        Me.DemandChargeDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle5
        Me.DemandChargeDataGridViewTextBoxColumn.FillWeight = 60.0!
        Me.DemandChargeDataGridViewTextBoxColumn.HeaderText = "Demand Charge"
        Me.DemandChargeDataGridViewTextBoxColumn.Name = "DemandChargeDataGridViewTextBoxColumn"
        '
        'DemandChargePPADataGridViewTextBoxColumn
        '
        Me.DemandChargePPADataGridViewTextBoxColumn.DataPropertyName = "DemandChargePPA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        Me.DemandChargePPADataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle6
        Me.DemandChargePPADataGridViewTextBoxColumn.FillWeight = 80.0!
        Me.DemandChargePPADataGridViewTextBoxColumn.HeaderText = "Demand Power"
        Me.DemandChargePPADataGridViewTextBoxColumn.Name = "DemandChargePPADataGridViewTextBoxColumn"
        '
        'DemandChargeTimeDataGridViewTextBoxColumn
        '
        Me.DemandChargeTimeDataGridViewTextBoxColumn.DataPropertyName = "DemandChargeTime"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "MM/dd/yyyy hh:mm tt"
        Me.DemandChargeTimeDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle7
        Me.DemandChargeTimeDataGridViewTextBoxColumn.FillWeight = 140.0!
        Me.DemandChargeTimeDataGridViewTextBoxColumn.HeaderText = "Demand Time"
        Me.DemandChargeTimeDataGridViewTextBoxColumn.Name = "DemandChargeTimeDataGridViewTextBoxColumn"
        '
        'DemandChargeTOUDataGridViewTextBoxColumn
        '
        Me.DemandChargeTOUDataGridViewTextBoxColumn.DataPropertyName = "DemandChargeTOU"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DemandChargeTOUDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle9
        Me.DemandChargeTOUDataGridViewTextBoxColumn.FillWeight = 60.0!
        Me.DemandChargeTOUDataGridViewTextBoxColumn.HeaderText = "Demand TOU"
        Me.DemandChargeTOUDataGridViewTextBoxColumn.Name = "DemandChargeTOUDataGridViewTextBoxColumn"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "G:\W10Melsatix\Documents\HIstoryEditor\Package\Current\TEDHistoryEditor.chm"
        '
        'MonthEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1102, 202)
        Me.ControlBox = False
        Me.Controls.Add(Me.MyDataGridView1)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSave)
        Me.HelpProvider1.SetHelpKeyword(Me, "1310")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "MonthEdit"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "Edit Month Cost History Record"
        CType(Me.MTUBPeriodDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MyDataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents MyDataGridView1 As TEDHistoryEditor.MyDataGridView
    Friend WithEvents FixedChargeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MTUBPeriodDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataSet2 As TEDHistoryEditor.DataSet2
    Friend WithEvents IDDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeStampDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PowerDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FixedCharge As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MinChargeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DemandChargeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DemandChargePPADataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DemandChargeTimeDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DemandChargeTOUDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
