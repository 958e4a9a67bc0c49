<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDuplicates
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
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.dgvDuplicates = New System.Windows.Forms.DataGridView()
        Me.btnKeep = New System.Windows.Forms.Button()
        CType(Me.dgvDuplicates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(12, 9)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(660, 24)
        Me.lblPrompt.Text = "These records share one timestamp. Select the record to keep; the others will be deleted."
        '
        'dgvDuplicates
        '
        Me.dgvDuplicates.AllowUserToAddRows = False
        Me.dgvDuplicates.AllowUserToDeleteRows = False
        Me.dgvDuplicates.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvDuplicates.Location = New System.Drawing.Point(12, 36)
        Me.dgvDuplicates.MultiSelect = False
        Me.dgvDuplicates.Name = "dgvDuplicates"
        Me.dgvDuplicates.ReadOnly = True
        Me.dgvDuplicates.RowHeadersVisible = False
        Me.dgvDuplicates.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDuplicates.Size = New System.Drawing.Size(660, 150)
        Me.dgvDuplicates.TabIndex = 0
        '
        'btnKeep
        '
        Me.btnKeep.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnKeep.Location = New System.Drawing.Point(552, 196)
        Me.btnKeep.Name = "btnKeep"
        Me.btnKeep.Size = New System.Drawing.Size(120, 32)
        Me.btnKeep.TabIndex = 1
        Me.btnKeep.Text = "Keep Selected"
        Me.btnKeep.UseVisualStyleBackColor = True
        '
        'frmDuplicates
        '
        Me.AcceptButton = Me.btnKeep
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 240)
        Me.Controls.Add(Me.btnKeep)
        Me.Controls.Add(Me.dgvDuplicates)
        Me.Controls.Add(Me.lblPrompt)
        Me.Name = "frmDuplicates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicated Timestamp"
        CType(Me.dgvDuplicates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents dgvDuplicates As System.Windows.Forms.DataGridView
    Friend WithEvents btnKeep As System.Windows.Forms.Button
End Class
