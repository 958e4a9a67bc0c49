<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetCheckDefaults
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbxMissing = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbxDup = New System.Windows.Forms.ListBox()
        Me.lblPower = New System.Windows.Forms.Label()
        Me.lblCost = New System.Windows.Forms.Label()
        Me.tbxPower = New System.Windows.Forms.TextBox()
        Me.tbxCost = New System.Windows.Forms.TextBox()
        Me.btnSaveGlobal = New System.Windows.Forms.Button()
        Me.btnSaveCurrent = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.lblDataBase = New System.Windows.Forms.Label()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(74, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data Check Defaults"
        '
        'lbxMissing
        '
        Me.lbxMissing.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbxMissing.FormattingEnabled = True
        Me.lbxMissing.ItemHeight = 18
        Me.lbxMissing.Location = New System.Drawing.Point(25, 236)
        Me.lbxMissing.Name = "lbxMissing"
        Me.lbxMissing.Size = New System.Drawing.Size(354, 94)
        Me.lbxMissing.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 210)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Missing Data"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(199, 20)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Duplicate TimeStamps"
        '
        'lbxDup
        '
        Me.lbxDup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbxDup.FormattingEnabled = True
        Me.lbxDup.ItemHeight = 18
        Me.lbxDup.Location = New System.Drawing.Point(25, 116)
        Me.lbxDup.Name = "lbxDup"
        Me.lbxDup.Size = New System.Drawing.Size(354, 76)
        Me.lbxDup.TabIndex = 4
        '
        'lblPower
        '
        Me.lblPower.AutoSize = True
        Me.lblPower.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPower.Location = New System.Drawing.Point(21, 344)
        Me.lblPower.Name = "lblPower"
        Me.lblPower.Size = New System.Drawing.Size(141, 18)
        Me.lblPower.TabIndex = 5
        Me.lblPower.Text = "Power/Energy Value"
        '
        'lblCost
        '
        Me.lblCost.AutoSize = True
        Me.lblCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCost.Location = New System.Drawing.Point(21, 375)
        Me.lblCost.Name = "lblCost"
        Me.lblCost.Size = New System.Drawing.Size(80, 18)
        Me.lblCost.TabIndex = 6
        Me.lblCost.Text = "Cost Value"
        '
        'tbxPower
        '
        Me.tbxPower.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxPower.Location = New System.Drawing.Point(185, 341)
        Me.tbxPower.Name = "tbxPower"
        Me.tbxPower.Size = New System.Drawing.Size(112, 24)
        Me.tbxPower.TabIndex = 7
        '
        'tbxCost
        '
        Me.tbxCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxCost.Location = New System.Drawing.Point(185, 371)
        Me.tbxCost.Name = "tbxCost"
        Me.tbxCost.Size = New System.Drawing.Size(112, 24)
        Me.tbxCost.TabIndex = 8
        '
        'btnSaveGlobal
        '
        Me.btnSaveGlobal.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnSaveGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveGlobal.Location = New System.Drawing.Point(24, 427)
        Me.btnSaveGlobal.Name = "btnSaveGlobal"
        Me.btnSaveGlobal.Size = New System.Drawing.Size(103, 68)
        Me.btnSaveGlobal.TabIndex = 9
        Me.btnSaveGlobal.Text = "Save as Global Settings"
        Me.btnSaveGlobal.UseVisualStyleBackColor = True
        '
        'btnSaveCurrent
        '
        Me.btnSaveCurrent.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveCurrent.Location = New System.Drawing.Point(149, 427)
        Me.btnSaveCurrent.Name = "btnSaveCurrent"
        Me.btnSaveCurrent.Size = New System.Drawing.Size(103, 68)
        Me.btnSaveCurrent.TabIndex = 10
        Me.btnSaveCurrent.Text = "Save for Current Table Only"
        Me.btnSaveCurrent.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(276, 427)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(103, 68)
        Me.btnQuit.TabIndex = 11
        Me.btnQuit.Text = "Quit without Saving"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'lblDataBase
        '
        Me.lblDataBase.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataBase.Location = New System.Drawing.Point(25, 50)
        Me.lblDataBase.Name = "lblDataBase"
        Me.lblDataBase.Size = New System.Drawing.Size(354, 24)
        Me.lblDataBase.TabIndex = 12
        Me.lblDataBase.Text = "This is text"
        Me.lblDataBase.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SetCheckDefaults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(408, 543)
        Me.Controls.Add(Me.lblDataBase)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSaveCurrent)
        Me.Controls.Add(Me.btnSaveGlobal)
        Me.Controls.Add(Me.tbxCost)
        Me.Controls.Add(Me.tbxPower)
        Me.Controls.Add(Me.lblCost)
        Me.Controls.Add(Me.lblPower)
        Me.Controls.Add(Me.lbxDup)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbxMissing)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SetCheckDefaults"
        Me.Text = "Set Data Check Defaults"
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbxMissing As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbxDup As System.Windows.Forms.ListBox
    Friend WithEvents lblPower As System.Windows.Forms.Label
    Friend WithEvents lblCost As System.Windows.Forms.Label
    Friend WithEvents tbxPower As System.Windows.Forms.TextBox
    Friend WithEvents tbxCost As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveGlobal As System.Windows.Forms.Button
    Friend WithEvents btnSaveCurrent As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblDataBase As System.Windows.Forms.Label
End Class
