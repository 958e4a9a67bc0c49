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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnGetSystemData = New System.Windows.Forms.Button()
        Me.btnMTUs = New System.Windows.Forms.Button()
        Me.btnSpyders = New System.Windows.Forms.Button()
        Me.lbxMTUs = New System.Windows.Forms.ListBox()
        Me.lbxSpyders = New System.Windows.Forms.ListBox()
        Me.btnLoadHistory = New System.Windows.Forms.Button()
        Me.btnArchiveSave = New System.Windows.Forms.Button()
        Me.btnArchiveRestore = New System.Windows.Forms.Button()
        Me.btnHxFileRead = New System.Windows.Forms.Button()
        Me.btnHxFileSave = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Divider = New System.Windows.Forms.Label()
        Me.HistoryDataBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataSet2 = New TEDHistoryEditor.DataSet2()
        Me.HourView2 = New TEDHistoryEditor.MyDataGridView()
        Me.TimeStampDataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EnergyDataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostDataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HourView = New TEDHistoryEditor.MyDataGridView()
        Me.TimeStampDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EnergyDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostDataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DayView2 = New TEDHistoryEditor.MyDataGridView()
        Me.TimeStampDataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EnergyDataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostDataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DayView = New TEDHistoryEditor.MyDataGridView()
        Me.TimeStampDataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EnergyDataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostDataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MonthView2 = New TEDHistoryEditor.MyDataGridView()
        Me.TimeStampDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EnergyDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CostDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MonthView = New TEDHistoryEditor.MyDataGridView()
        Me.TimeStampDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Energy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.HistoryDataBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataSet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HourView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HourView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DayView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DayView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MonthView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(238, 103)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 29)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Month History"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(247, 488)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 29)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Day History"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(804, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(157, 29)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Hour History"
        '
        'btnGetSystemData
        '
        Me.btnGetSystemData.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGetSystemData.Location = New System.Drawing.Point(1015, 28)
        Me.btnGetSystemData.Name = "btnGetSystemData"
        Me.btnGetSystemData.Size = New System.Drawing.Size(128, 74)
        Me.btnGetSystemData.TabIndex = 9
        Me.btnGetSystemData.Text = "Refresh TED System Info"
        Me.btnGetSystemData.UseVisualStyleBackColor = True
        '
        'btnMTUs
        '
        Me.btnMTUs.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMTUs.ForeColor = System.Drawing.Color.DarkRed
        Me.btnMTUs.Location = New System.Drawing.Point(195, 45)
        Me.btnMTUs.Name = "btnMTUs"
        Me.HelpProvider1.SetShowHelp(Me.btnMTUs, False)
        Me.btnMTUs.Size = New System.Drawing.Size(97, 37)
        Me.btnMTUs.TabIndex = 10
        Me.btnMTUs.Text = "MTU"
        Me.btnMTUs.UseVisualStyleBackColor = True
        '
        'btnSpyders
        '
        Me.btnSpyders.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpyders.Location = New System.Drawing.Point(500, 45)
        Me.btnSpyders.Name = "btnSpyders"
        Me.HelpProvider1.SetShowHelp(Me.btnSpyders, False)
        Me.btnSpyders.Size = New System.Drawing.Size(97, 37)
        Me.btnSpyders.TabIndex = 11
        Me.btnSpyders.Text = "Spyder"
        Me.btnSpyders.UseVisualStyleBackColor = True
        '
        'lbxMTUs
        '
        Me.lbxMTUs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbxMTUs.FormattingEnabled = True
        Me.lbxMTUs.ItemHeight = 18
        Me.lbxMTUs.Location = New System.Drawing.Point(307, 44)
        Me.lbxMTUs.Name = "lbxMTUs"
        Me.HelpProvider1.SetShowHelp(Me.lbxMTUs, False)
        Me.lbxMTUs.Size = New System.Drawing.Size(161, 58)
        Me.lbxMTUs.TabIndex = 12
        '
        'lbxSpyders
        '
        Me.lbxSpyders.Enabled = False
        Me.lbxSpyders.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbxSpyders.FormattingEnabled = True
        Me.lbxSpyders.ItemHeight = 18
        Me.lbxSpyders.Location = New System.Drawing.Point(616, 44)
        Me.lbxSpyders.Name = "lbxSpyders"
        Me.HelpProvider1.SetShowHelp(Me.lbxSpyders, False)
        Me.lbxSpyders.Size = New System.Drawing.Size(161, 58)
        Me.lbxSpyders.TabIndex = 13
        '
        'btnLoadHistory
        '
        Me.btnLoadHistory.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadHistory.Location = New System.Drawing.Point(834, 28)
        Me.btnLoadHistory.Name = "btnLoadHistory"
        Me.btnLoadHistory.Size = New System.Drawing.Size(101, 74)
        Me.btnLoadHistory.TabIndex = 14
        Me.btnLoadHistory.Text = "Display Specified History Data"
        Me.btnLoadHistory.UseVisualStyleBackColor = True
        '
        'btnArchiveSave
        '
        Me.btnArchiveSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchiveSave.Location = New System.Drawing.Point(691, 759)
        Me.btnArchiveSave.Name = "btnArchiveSave"
        Me.btnArchiveSave.Size = New System.Drawing.Size(139, 68)
        Me.btnArchiveSave.TabIndex = 15
        Me.btnArchiveSave.Text = "Save Data to Archive File"
        Me.btnArchiveSave.UseVisualStyleBackColor = True
        '
        'btnArchiveRestore
        '
        Me.btnArchiveRestore.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArchiveRestore.Location = New System.Drawing.Point(950, 759)
        Me.btnArchiveRestore.Name = "btnArchiveRestore"
        Me.btnArchiveRestore.Size = New System.Drawing.Size(139, 68)
        Me.btnArchiveRestore.TabIndex = 16
        Me.btnArchiveRestore.Text = "Restore Data from Archive File"
        Me.btnArchiveRestore.UseVisualStyleBackColor = True
        '
        'btnHxFileRead
        '
        Me.btnHxFileRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHxFileRead.Location = New System.Drawing.Point(356, 759)
        Me.btnHxFileRead.Name = "btnHxFileRead"
        Me.btnHxFileRead.Size = New System.Drawing.Size(139, 68)
        Me.btnHxFileRead.TabIndex = 18
        Me.btnHxFileRead.Text = "Read Data from History Backup File"
        Me.btnHxFileRead.UseVisualStyleBackColor = True
        '
        'btnHxFileSave
        '
        Me.btnHxFileSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHxFileSave.Location = New System.Drawing.Point(97, 759)
        Me.btnHxFileSave.Name = "btnHxFileSave"
        Me.btnHxFileSave.Size = New System.Drawing.Size(139, 68)
        Me.btnHxFileSave.TabIndex = 17
        Me.btnHxFileSave.Text = "Save Data to History Backup File"
        Me.btnHxFileSave.UseVisualStyleBackColor = True
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "C:\Users\User\Documents\HistoryEditor\Package\Current\TEDHistoryEditor.chm"
        '
        'Divider
        '
        Me.Divider.ForeColor = System.Drawing.SystemColors.Control
        Me.Divider.Location = New System.Drawing.Point(541, 851)
        Me.Divider.Name = "Divider"
        Me.Divider.Size = New System.Drawing.Size(100, 2)
        Me.Divider.TabIndex = 19
        '
        'HistoryDataBindingSource
        '
        Me.HistoryDataBindingSource.DataMember = "HistoryData"
        Me.HistoryDataBindingSource.DataSource = Me.DataSet2
        '
        'DataSet2
        '
        Me.DataSet2.DataSetName = "DataSet2"
        Me.DataSet2.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'HourView2
        '
        Me.HourView2.AllowUserToAddRows = False
        Me.HourView2.AllowUserToDeleteRows = False
        Me.HourView2.AutoGenerateColumns = False
        Me.HourView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.HourView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.HourView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HourView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeStampDataGridViewTextBoxColumn3, Me.EnergyDataGridViewTextBoxColumn3, Me.CostDataGridViewTextBoxColumn3})
        Me.HourView2.DataSource = Me.HistoryDataBindingSource
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.HourView2.DefaultCellStyle = DataGridViewCellStyle2
        Me.HourView2.DisableArrowKeys = True
        Me.HourView2.DisableDownArrow = False
        Me.HourView2.DisableNavKeys = False
        Me.HourView2.Location = New System.Drawing.Point(881, 141)
        Me.HourView2.Name = "HourView2"
        Me.HourView2.RowHeadersVisible = False
        Me.HourView2.RowTemplate.Height = 19
        Me.HourView2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.HourView2.Size = New System.Drawing.Size(250, 668)
        Me.HourView2.TabIndex = 5
        '
        'TimeStampDataGridViewTextBoxColumn3
        '
        Me.TimeStampDataGridViewTextBoxColumn3.DataPropertyName = "TimeStamp"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.Format = "MM/dd HH:mm"
        DataGridViewCellStyle3.NullValue = Nothing
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.TimeStampDataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle3
        Me.TimeStampDataGridViewTextBoxColumn3.FillWeight = 140.0!
        Me.TimeStampDataGridViewTextBoxColumn3.HeaderText = "Timestamp"
        Me.TimeStampDataGridViewTextBoxColumn3.Name = "TimeStampDataGridViewTextBoxColumn3"
        Me.TimeStampDataGridViewTextBoxColumn3.ReadOnly = True
        Me.TimeStampDataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeStampDataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'EnergyDataGridViewTextBoxColumn3
        '
        Me.EnergyDataGridViewTextBoxColumn3.DataPropertyName = "Energy"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "0.00;-0.00"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.EnergyDataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
        Me.EnergyDataGridViewTextBoxColumn3.HeaderText = "Energy"
        Me.EnergyDataGridViewTextBoxColumn3.Name = "EnergyDataGridViewTextBoxColumn3"
        Me.EnergyDataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.EnergyDataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CostDataGridViewTextBoxColumn3
        '
        Me.CostDataGridViewTextBoxColumn3.DataPropertyName = "Cost"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.CostDataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle5
        Me.CostDataGridViewTextBoxColumn3.HeaderText = "Cost"
        Me.CostDataGridViewTextBoxColumn3.Name = "CostDataGridViewTextBoxColumn3"
        Me.CostDataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CostDataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HourView
        '
        Me.HourView.AllowUserToAddRows = False
        Me.HourView.AllowUserToDeleteRows = False
        Me.HourView.AutoGenerateColumns = False
        Me.HourView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.HourView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.HourView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.HourView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeStampDataGridViewTextBoxColumn2, Me.EnergyDataGridViewTextBoxColumn2, Me.CostDataGridViewTextBoxColumn2})
        Me.HourView.DataSource = Me.HistoryDataBindingSource
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.HourView.DefaultCellStyle = DataGridViewCellStyle7
        Me.HourView.DisableArrowKeys = True
        Me.HourView.DisableDownArrow = False
        Me.HourView.DisableNavKeys = False
        Me.HourView.Location = New System.Drawing.Point(631, 141)
        Me.HourView.Name = "HourView"
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.HourView.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.HourView.RowHeadersVisible = False
        Me.HourView.RowTemplate.Height = 19
        Me.HourView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.HourView.Size = New System.Drawing.Size(250, 668)
        Me.HourView.TabIndex = 4
        '
        'TimeStampDataGridViewTextBoxColumn2
        '
        Me.TimeStampDataGridViewTextBoxColumn2.DataPropertyName = "TimeStamp"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle9.Format = "MM/dd HH:mm"
        DataGridViewCellStyle9.NullValue = Nothing
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.TimeStampDataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle9
        Me.TimeStampDataGridViewTextBoxColumn2.FillWeight = 140.0!
        Me.TimeStampDataGridViewTextBoxColumn2.HeaderText = "Timestamp"
        Me.TimeStampDataGridViewTextBoxColumn2.Name = "TimeStampDataGridViewTextBoxColumn2"
        Me.TimeStampDataGridViewTextBoxColumn2.ReadOnly = True
        Me.TimeStampDataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeStampDataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'EnergyDataGridViewTextBoxColumn2
        '
        Me.EnergyDataGridViewTextBoxColumn2.DataPropertyName = "Energy"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "0.00;-0.00"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.EnergyDataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle10
        Me.EnergyDataGridViewTextBoxColumn2.HeaderText = "Energy"
        Me.EnergyDataGridViewTextBoxColumn2.Name = "EnergyDataGridViewTextBoxColumn2"
        Me.EnergyDataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.EnergyDataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CostDataGridViewTextBoxColumn2
        '
        Me.CostDataGridViewTextBoxColumn2.DataPropertyName = "Cost"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "C2"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.CostDataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle11
        Me.CostDataGridViewTextBoxColumn2.HeaderText = "Cost"
        Me.CostDataGridViewTextBoxColumn2.Name = "CostDataGridViewTextBoxColumn2"
        Me.CostDataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CostDataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DayView2
        '
        Me.DayView2.AllowUserToAddRows = False
        Me.DayView2.AllowUserToDeleteRows = False
        Me.DayView2.AutoGenerateColumns = False
        Me.DayView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DayView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DayView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DayView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeStampDataGridViewTextBoxColumn5, Me.EnergyDataGridViewTextBoxColumn5, Me.CostDataGridViewTextBoxColumn5})
        Me.DayView2.DataSource = Me.HistoryDataBindingSource
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DayView2.DefaultCellStyle = DataGridViewCellStyle13
        Me.DayView2.DisableArrowKeys = True
        Me.DayView2.DisableDownArrow = False
        Me.DayView2.DisableNavKeys = False
        Me.DayView2.Location = New System.Drawing.Point(320, 537)
        Me.DayView2.Name = "DayView2"
        Me.DayView2.RowHeadersVisible = False
        Me.DayView2.RowTemplate.Height = 19
        Me.DayView2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DayView2.Size = New System.Drawing.Size(250, 224)
        Me.DayView2.TabIndex = 3
        '
        'TimeStampDataGridViewTextBoxColumn5
        '
        Me.TimeStampDataGridViewTextBoxColumn5.DataPropertyName = "TimeStamp"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.Format = "ddd MM/dd"
        DataGridViewCellStyle14.NullValue = Nothing
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.TimeStampDataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle14
        Me.TimeStampDataGridViewTextBoxColumn5.FillWeight = 140.0!
        Me.TimeStampDataGridViewTextBoxColumn5.HeaderText = "Timestamp"
        Me.TimeStampDataGridViewTextBoxColumn5.Name = "TimeStampDataGridViewTextBoxColumn5"
        Me.TimeStampDataGridViewTextBoxColumn5.ReadOnly = True
        Me.TimeStampDataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeStampDataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'EnergyDataGridViewTextBoxColumn5
        '
        Me.EnergyDataGridViewTextBoxColumn5.DataPropertyName = "Energy"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "0.0;-0.0"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.EnergyDataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle15
        Me.EnergyDataGridViewTextBoxColumn5.HeaderText = "Energy"
        Me.EnergyDataGridViewTextBoxColumn5.Name = "EnergyDataGridViewTextBoxColumn5"
        Me.EnergyDataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.EnergyDataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CostDataGridViewTextBoxColumn5
        '
        Me.CostDataGridViewTextBoxColumn5.DataPropertyName = "Cost"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "C2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.CostDataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle16
        Me.CostDataGridViewTextBoxColumn5.HeaderText = "Cost"
        Me.CostDataGridViewTextBoxColumn5.Name = "CostDataGridViewTextBoxColumn5"
        Me.CostDataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CostDataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DayView
        '
        Me.DayView.AllowUserToAddRows = False
        Me.DayView.AllowUserToDeleteRows = False
        Me.DayView.AutoGenerateColumns = False
        Me.DayView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DayView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.DayView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DayView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeStampDataGridViewTextBoxColumn4, Me.EnergyDataGridViewTextBoxColumn4, Me.CostDataGridViewTextBoxColumn4})
        Me.DayView.DataSource = Me.HistoryDataBindingSource
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DayView.DefaultCellStyle = DataGridViewCellStyle18
        Me.DayView.DisableArrowKeys = True
        Me.DayView.DisableDownArrow = False
        Me.DayView.DisableNavKeys = False
        Me.DayView.Location = New System.Drawing.Point(70, 537)
        Me.DayView.Name = "DayView"
        Me.DayView.RowHeadersVisible = False
        Me.DayView.RowTemplate.Height = 19
        Me.DayView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.DayView.Size = New System.Drawing.Size(250, 224)
        Me.DayView.TabIndex = 2
        '
        'TimeStampDataGridViewTextBoxColumn4
        '
        Me.TimeStampDataGridViewTextBoxColumn4.DataPropertyName = "TimeStamp"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.Format = "ddd MM/dd"
        DataGridViewCellStyle19.NullValue = Nothing
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.TimeStampDataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle19
        Me.TimeStampDataGridViewTextBoxColumn4.FillWeight = 140.0!
        Me.TimeStampDataGridViewTextBoxColumn4.HeaderText = "Timestamp"
        Me.TimeStampDataGridViewTextBoxColumn4.Name = "TimeStampDataGridViewTextBoxColumn4"
        Me.TimeStampDataGridViewTextBoxColumn4.ReadOnly = True
        Me.TimeStampDataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeStampDataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'EnergyDataGridViewTextBoxColumn4
        '
        Me.EnergyDataGridViewTextBoxColumn4.DataPropertyName = "Energy"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "0.0;-0.0"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.EnergyDataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle20
        Me.EnergyDataGridViewTextBoxColumn4.HeaderText = "Energy"
        Me.EnergyDataGridViewTextBoxColumn4.Name = "EnergyDataGridViewTextBoxColumn4"
        Me.EnergyDataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.EnergyDataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CostDataGridViewTextBoxColumn4
        '
        Me.CostDataGridViewTextBoxColumn4.DataPropertyName = "Cost"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "C2"
        DataGridViewCellStyle21.NullValue = Nothing
        Me.CostDataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle21
        Me.CostDataGridViewTextBoxColumn4.HeaderText = "Cost"
        Me.CostDataGridViewTextBoxColumn4.Name = "CostDataGridViewTextBoxColumn4"
        Me.CostDataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CostDataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MonthView2
        '
        Me.MonthView2.AllowUserToAddRows = False
        Me.MonthView2.AllowUserToDeleteRows = False
        Me.MonthView2.AutoGenerateColumns = False
        Me.MonthView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MonthView2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.MonthView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MonthView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeStampDataGridViewTextBoxColumn1, Me.EnergyDataGridViewTextBoxColumn1, Me.CostDataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2})
        Me.MonthView2.DataSource = Me.HistoryDataBindingSource
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MonthView2.DefaultCellStyle = DataGridViewCellStyle23
        Me.MonthView2.DisableArrowKeys = True
        Me.MonthView2.DisableDownArrow = False
        Me.MonthView2.DisableNavKeys = False
        Me.MonthView2.Location = New System.Drawing.Point(320, 141)
        Me.MonthView2.Name = "MonthView2"
        Me.MonthView2.RowHeadersVisible = False
        Me.MonthView2.RowTemplate.Height = 19
        Me.MonthView2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.MonthView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.MonthView2.Size = New System.Drawing.Size(250, 311)
        Me.MonthView2.TabIndex = 1
        '
        'TimeStampDataGridViewTextBoxColumn1
        '
        Me.TimeStampDataGridViewTextBoxColumn1.DataPropertyName = "TimeStamp"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle24.Format = "MMM yy"
        DataGridViewCellStyle24.NullValue = Nothing
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.TimeStampDataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle24
        Me.TimeStampDataGridViewTextBoxColumn1.FillWeight = 140.0!
        Me.TimeStampDataGridViewTextBoxColumn1.HeaderText = "Timestamp"
        Me.TimeStampDataGridViewTextBoxColumn1.Name = "TimeStampDataGridViewTextBoxColumn1"
        Me.TimeStampDataGridViewTextBoxColumn1.ReadOnly = True
        Me.TimeStampDataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeStampDataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'EnergyDataGridViewTextBoxColumn1
        '
        Me.EnergyDataGridViewTextBoxColumn1.DataPropertyName = "Energy"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "0.0;-0.0"
        DataGridViewCellStyle25.NullValue = Nothing
        Me.EnergyDataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle25
        Me.EnergyDataGridViewTextBoxColumn1.HeaderText = "Energy"
        Me.EnergyDataGridViewTextBoxColumn1.Name = "EnergyDataGridViewTextBoxColumn1"
        Me.EnergyDataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.EnergyDataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CostDataGridViewTextBoxColumn1
        '
        Me.CostDataGridViewTextBoxColumn1.DataPropertyName = "Cost"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "C2"
        DataGridViewCellStyle26.NullValue = Nothing
        Me.CostDataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle26
        Me.CostDataGridViewTextBoxColumn1.HeaderText = "Cost"
        Me.CostDataGridViewTextBoxColumn1.Name = "CostDataGridViewTextBoxColumn1"
        Me.CostDataGridViewTextBoxColumn1.ReadOnly = True
        Me.CostDataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CostDataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn2.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'MonthView
        '
        Me.MonthView.AllowUserToAddRows = False
        Me.MonthView.AllowUserToDeleteRows = False
        Me.MonthView.AutoGenerateColumns = False
        Me.MonthView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.MonthView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.MonthView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MonthView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TimeStampDataGridViewTextBoxColumn, Me.Energy, Me.Cost, Me.ID})
        Me.MonthView.DataSource = Me.HistoryDataBindingSource
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle28.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle28.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle28.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle28.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle28.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.MonthView.DefaultCellStyle = DataGridViewCellStyle28
        Me.MonthView.DisableArrowKeys = True
        Me.MonthView.DisableDownArrow = False
        Me.MonthView.DisableNavKeys = False
        Me.MonthView.Location = New System.Drawing.Point(70, 141)
        Me.MonthView.Name = "MonthView"
        Me.MonthView.RowHeadersVisible = False
        Me.MonthView.RowTemplate.Height = 19
        Me.MonthView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.MonthView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.MonthView.Size = New System.Drawing.Size(250, 311)
        Me.MonthView.TabIndex = 0
        '
        'TimeStampDataGridViewTextBoxColumn
        '
        Me.TimeStampDataGridViewTextBoxColumn.DataPropertyName = "TimeStamp"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.BackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle29.Format = "MMM yy"
        DataGridViewCellStyle29.NullValue = Nothing
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.TimeStampDataGridViewTextBoxColumn.DefaultCellStyle = DataGridViewCellStyle29
        Me.TimeStampDataGridViewTextBoxColumn.FillWeight = 140.0!
        Me.TimeStampDataGridViewTextBoxColumn.HeaderText = "Timestamp"
        Me.TimeStampDataGridViewTextBoxColumn.Name = "TimeStampDataGridViewTextBoxColumn"
        Me.TimeStampDataGridViewTextBoxColumn.ReadOnly = True
        Me.TimeStampDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeStampDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Energy
        '
        Me.Energy.DataPropertyName = "Energy"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "0.0;-0.0"
        DataGridViewCellStyle30.NullValue = Nothing
        Me.Energy.DefaultCellStyle = DataGridViewCellStyle30
        Me.Energy.HeaderText = "Energy"
        Me.Energy.Name = "Energy"
        Me.Energy.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Energy.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Cost
        '
        Me.Cost.DataPropertyName = "Cost"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "C2"
        DataGridViewCellStyle31.NullValue = Nothing
        Me.Cost.DefaultCellStyle = DataGridViewCellStyle31
        Me.Cost.HeaderText = "Cost"
        Me.Cost.Name = "Cost"
        Me.Cost.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Cost.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.Visible = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1344, 833)
        Me.Controls.Add(Me.Divider)
        Me.Controls.Add(Me.btnHxFileRead)
        Me.Controls.Add(Me.btnHxFileSave)
        Me.Controls.Add(Me.btnArchiveRestore)
        Me.Controls.Add(Me.btnArchiveSave)
        Me.Controls.Add(Me.btnLoadHistory)
        Me.Controls.Add(Me.lbxSpyders)
        Me.Controls.Add(Me.lbxMTUs)
        Me.Controls.Add(Me.btnSpyders)
        Me.Controls.Add(Me.btnMTUs)
        Me.Controls.Add(Me.btnGetSystemData)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.HourView2)
        Me.Controls.Add(Me.HourView)
        Me.Controls.Add(Me.DayView2)
        Me.Controls.Add(Me.DayView)
        Me.Controls.Add(Me.MonthView2)
        Me.Controls.Add(Me.MonthView)
        Me.HelpProvider1.SetHelpKeyword(Me, "1300")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "Form1"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "TED History Editor"
        CType(Me.HistoryDataBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataSet2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HourView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HourView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DayView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DayView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MonthView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MonthView As TEDHistoryEditor.MyDataGridView
    Friend WithEvents MonthView2 As TEDHistoryEditor.MyDataGridView
    Friend WithEvents DayView2 As TEDHistoryEditor.MyDataGridView
    Friend WithEvents DayView As TEDHistoryEditor.MyDataGridView
    Friend WithEvents HourView2 As TEDHistoryEditor.MyDataGridView
    Friend WithEvents HourView As TEDHistoryEditor.MyDataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnGetSystemData As System.Windows.Forms.Button
    Friend WithEvents btnMTUs As System.Windows.Forms.Button
    Friend WithEvents btnSpyders As System.Windows.Forms.Button
    Friend WithEvents lbxMTUs As System.Windows.Forms.ListBox
    Friend WithEvents lbxSpyders As System.Windows.Forms.ListBox
    Friend WithEvents btnLoadHistory As System.Windows.Forms.Button
    Friend WithEvents btnArchiveSave As System.Windows.Forms.Button
    Friend WithEvents btnArchiveRestore As System.Windows.Forms.Button
    Friend WithEvents btnHxFileRead As System.Windows.Forms.Button
    Friend WithEvents btnHxFileSave As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PeriodDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HistoryDataBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DataSet2 As TEDHistoryEditor.DataSet2
    Friend WithEvents TimeStampDataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EnergyDataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostDataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeStampDataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EnergyDataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostDataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeStampDataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EnergyDataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostDataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeStampDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EnergyDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostDataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeStampDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Energy As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TimeStampDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EnergyDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CostDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Divider As System.Windows.Forms.Label

End Class
