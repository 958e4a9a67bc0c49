<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRegistry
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbxAddress = New System.Windows.Forms.TextBox()
        Me.btnAutofill = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblMTU1 = New System.Windows.Forms.Label()
        Me.tbxMTU1 = New System.Windows.Forms.TextBox()
        Me.tbxMTU2 = New System.Windows.Forms.TextBox()
        Me.lblMTU2 = New System.Windows.Forms.Label()
        Me.tbxMTU3 = New System.Windows.Forms.TextBox()
        Me.lblMTU3 = New System.Windows.Forms.Label()
        Me.tbxMTU4 = New System.Windows.Forms.TextBox()
        Me.lblMTU4 = New System.Windows.Forms.Label()
        Me.tbxSP1 = New System.Windows.Forms.TextBox()
        Me.lblSP1 = New System.Windows.Forms.Label()
        Me.tbxSP2 = New System.Windows.Forms.TextBox()
        Me.lblSP2 = New System.Windows.Forms.Label()
        Me.tbxSP3 = New System.Windows.Forms.TextBox()
        Me.lblSP3 = New System.Windows.Forms.Label()
        Me.tbxSP4 = New System.Windows.Forms.TextBox()
        Me.lblSP4 = New System.Windows.Forms.Label()
        Me.tbxSP8 = New System.Windows.Forms.TextBox()
        Me.lblSP8 = New System.Windows.Forms.Label()
        Me.tbxSP7 = New System.Windows.Forms.TextBox()
        Me.lblSP7 = New System.Windows.Forms.Label()
        Me.tbxSP6 = New System.Windows.Forms.TextBox()
        Me.lblSP6 = New System.Windows.Forms.Label()
        Me.tbxSP5 = New System.Windows.Forms.TextBox()
        Me.lblSP5 = New System.Windows.Forms.Label()
        Me.tbxSP12 = New System.Windows.Forms.TextBox()
        Me.lblSP12 = New System.Windows.Forms.Label()
        Me.tbxSP11 = New System.Windows.Forms.TextBox()
        Me.lblSP11 = New System.Windows.Forms.Label()
        Me.tbxSP10 = New System.Windows.Forms.TextBox()
        Me.lblSP10 = New System.Windows.Forms.Label()
        Me.tbxSP9 = New System.Windows.Forms.TextBox()
        Me.lblSP9 = New System.Windows.Forms.Label()
        Me.tbxSP16 = New System.Windows.Forms.TextBox()
        Me.lblSP16 = New System.Windows.Forms.Label()
        Me.tbxSP15 = New System.Windows.Forms.TextBox()
        Me.lblSP15 = New System.Windows.Forms.Label()
        Me.tbxSP14 = New System.Windows.Forms.TextBox()
        Me.lblSP14 = New System.Windows.Forms.Label()
        Me.tbxSP13 = New System.Windows.Forms.TextBox()
        Me.lblSP13 = New System.Windows.Forms.Label()
        Me.tbxSP24 = New System.Windows.Forms.TextBox()
        Me.lblSP24 = New System.Windows.Forms.Label()
        Me.tbxSP23 = New System.Windows.Forms.TextBox()
        Me.lblSP23 = New System.Windows.Forms.Label()
        Me.tbxSP22 = New System.Windows.Forms.TextBox()
        Me.lblSP22 = New System.Windows.Forms.Label()
        Me.tbxSP21 = New System.Windows.Forms.TextBox()
        Me.lblSP21 = New System.Windows.Forms.Label()
        Me.tbxSP20 = New System.Windows.Forms.TextBox()
        Me.lblSP20 = New System.Windows.Forms.Label()
        Me.tbxSP19 = New System.Windows.Forms.TextBox()
        Me.lblSP19 = New System.Windows.Forms.Label()
        Me.tbxSP18 = New System.Windows.Forms.TextBox()
        Me.lblSP18 = New System.Windows.Forms.Label()
        Me.tbxSP17 = New System.Windows.Forms.TextBox()
        Me.lblSP17 = New System.Windows.Forms.Label()
        Me.lblSystemType = New System.Windows.Forms.Label()
        Me.tbxSystemType = New System.Windows.Forms.TextBox()
        Me.btnPreviousSP = New System.Windows.Forms.Button()
        Me.btnNextSP = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tbxMeterRead = New System.Windows.Forms.TextBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(197, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(319, 29)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "TED System Data Settings"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(21, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(122, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Network Address"
        '
        'tbxAddress
        '
        Me.tbxAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxAddress.Location = New System.Drawing.Point(161, 78)
        Me.tbxAddress.Name = "tbxAddress"
        Me.tbxAddress.Size = New System.Drawing.Size(193, 23)
        Me.tbxAddress.TabIndex = 2
        '
        'btnAutofill
        '
        Me.btnAutofill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAutofill.Location = New System.Drawing.Point(407, 72)
        Me.btnAutofill.Name = "btnAutofill"
        Me.btnAutofill.Size = New System.Drawing.Size(219, 33)
        Me.btnAutofill.TabIndex = 3
        Me.btnAutofill.Text = "Click to Retrieve Settings"
        Me.btnAutofill.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(20, 127)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "MTU Channels"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(212, 127)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(134, 20)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Spyder Groups"
        '
        'lblMTU1
        '
        Me.lblMTU1.AutoSize = True
        Me.lblMTU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMTU1.Location = New System.Drawing.Point(21, 163)
        Me.lblMTU1.Name = "lblMTU1"
        Me.lblMTU1.Size = New System.Drawing.Size(16, 18)
        Me.lblMTU1.TabIndex = 6
        Me.lblMTU1.Text = "1"
        '
        'tbxMTU1
        '
        Me.tbxMTU1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxMTU1.Location = New System.Drawing.Point(43, 162)
        Me.tbxMTU1.Name = "tbxMTU1"
        Me.tbxMTU1.ReadOnly = True
        Me.tbxMTU1.Size = New System.Drawing.Size(122, 23)
        Me.tbxMTU1.TabIndex = 7
        '
        'tbxMTU2
        '
        Me.tbxMTU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxMTU2.Location = New System.Drawing.Point(43, 191)
        Me.tbxMTU2.Name = "tbxMTU2"
        Me.tbxMTU2.ReadOnly = True
        Me.tbxMTU2.Size = New System.Drawing.Size(122, 23)
        Me.tbxMTU2.TabIndex = 9
        Me.tbxMTU2.Visible = False
        '
        'lblMTU2
        '
        Me.lblMTU2.AutoSize = True
        Me.lblMTU2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMTU2.Location = New System.Drawing.Point(21, 192)
        Me.lblMTU2.Name = "lblMTU2"
        Me.lblMTU2.Size = New System.Drawing.Size(16, 18)
        Me.lblMTU2.TabIndex = 8
        Me.lblMTU2.Text = "2"
        Me.lblMTU2.Visible = False
        '
        'tbxMTU3
        '
        Me.tbxMTU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxMTU3.Location = New System.Drawing.Point(43, 220)
        Me.tbxMTU3.Name = "tbxMTU3"
        Me.tbxMTU3.ReadOnly = True
        Me.tbxMTU3.Size = New System.Drawing.Size(122, 23)
        Me.tbxMTU3.TabIndex = 11
        Me.tbxMTU3.Visible = False
        '
        'lblMTU3
        '
        Me.lblMTU3.AutoSize = True
        Me.lblMTU3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMTU3.Location = New System.Drawing.Point(21, 221)
        Me.lblMTU3.Name = "lblMTU3"
        Me.lblMTU3.Size = New System.Drawing.Size(16, 18)
        Me.lblMTU3.TabIndex = 10
        Me.lblMTU3.Text = "3"
        Me.lblMTU3.Visible = False
        '
        'tbxMTU4
        '
        Me.tbxMTU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxMTU4.Location = New System.Drawing.Point(43, 249)
        Me.tbxMTU4.Name = "tbxMTU4"
        Me.tbxMTU4.ReadOnly = True
        Me.tbxMTU4.Size = New System.Drawing.Size(122, 23)
        Me.tbxMTU4.TabIndex = 13
        Me.tbxMTU4.Visible = False
        '
        'lblMTU4
        '
        Me.lblMTU4.AutoSize = True
        Me.lblMTU4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMTU4.Location = New System.Drawing.Point(21, 250)
        Me.lblMTU4.Name = "lblMTU4"
        Me.lblMTU4.Size = New System.Drawing.Size(16, 18)
        Me.lblMTU4.TabIndex = 12
        Me.lblMTU4.Text = "4"
        Me.lblMTU4.Visible = False
        '
        'tbxSP1
        '
        Me.tbxSP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP1.Location = New System.Drawing.Point(232, 162)
        Me.tbxSP1.Name = "tbxSP1"
        Me.tbxSP1.ReadOnly = True
        Me.tbxSP1.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP1.TabIndex = 15
        Me.tbxSP1.Visible = False
        '
        'lblSP1
        '
        Me.lblSP1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP1.Location = New System.Drawing.Point(191, 163)
        Me.lblSP1.Name = "lblSP1"
        Me.lblSP1.Size = New System.Drawing.Size(35, 19)
        Me.lblSP1.TabIndex = 14
        Me.lblSP1.Text = "1"
        Me.lblSP1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP1.Visible = False
        '
        'tbxSP2
        '
        Me.tbxSP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP2.Location = New System.Drawing.Point(232, 191)
        Me.tbxSP2.Name = "tbxSP2"
        Me.tbxSP2.ReadOnly = True
        Me.tbxSP2.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP2.TabIndex = 17
        Me.tbxSP2.Visible = False
        '
        'lblSP2
        '
        Me.lblSP2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP2.Location = New System.Drawing.Point(191, 192)
        Me.lblSP2.Name = "lblSP2"
        Me.lblSP2.Size = New System.Drawing.Size(35, 18)
        Me.lblSP2.TabIndex = 16
        Me.lblSP2.Text = "2"
        Me.lblSP2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP2.Visible = False
        '
        'tbxSP3
        '
        Me.tbxSP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP3.Location = New System.Drawing.Point(232, 220)
        Me.tbxSP3.Name = "tbxSP3"
        Me.tbxSP3.ReadOnly = True
        Me.tbxSP3.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP3.TabIndex = 19
        Me.tbxSP3.Visible = False
        '
        'lblSP3
        '
        Me.lblSP3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP3.Location = New System.Drawing.Point(191, 221)
        Me.lblSP3.Name = "lblSP3"
        Me.lblSP3.Size = New System.Drawing.Size(35, 18)
        Me.lblSP3.TabIndex = 18
        Me.lblSP3.Text = "3"
        Me.lblSP3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP3.Visible = False
        '
        'tbxSP4
        '
        Me.tbxSP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP4.Location = New System.Drawing.Point(232, 249)
        Me.tbxSP4.Name = "tbxSP4"
        Me.tbxSP4.ReadOnly = True
        Me.tbxSP4.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP4.TabIndex = 21
        Me.tbxSP4.Visible = False
        '
        'lblSP4
        '
        Me.lblSP4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP4.Location = New System.Drawing.Point(191, 250)
        Me.lblSP4.Name = "lblSP4"
        Me.lblSP4.Size = New System.Drawing.Size(35, 18)
        Me.lblSP4.TabIndex = 20
        Me.lblSP4.Text = "4"
        Me.lblSP4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP4.Visible = False
        '
        'tbxSP8
        '
        Me.tbxSP8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP8.Location = New System.Drawing.Point(232, 365)
        Me.tbxSP8.Name = "tbxSP8"
        Me.tbxSP8.ReadOnly = True
        Me.tbxSP8.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP8.TabIndex = 29
        Me.tbxSP8.Visible = False
        '
        'lblSP8
        '
        Me.lblSP8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP8.Location = New System.Drawing.Point(191, 366)
        Me.lblSP8.Name = "lblSP8"
        Me.lblSP8.Size = New System.Drawing.Size(35, 18)
        Me.lblSP8.TabIndex = 28
        Me.lblSP8.Text = "8"
        Me.lblSP8.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP8.Visible = False
        '
        'tbxSP7
        '
        Me.tbxSP7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP7.Location = New System.Drawing.Point(232, 336)
        Me.tbxSP7.Name = "tbxSP7"
        Me.tbxSP7.ReadOnly = True
        Me.tbxSP7.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP7.TabIndex = 27
        Me.tbxSP7.Visible = False
        '
        'lblSP7
        '
        Me.lblSP7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP7.Location = New System.Drawing.Point(191, 337)
        Me.lblSP7.Name = "lblSP7"
        Me.lblSP7.Size = New System.Drawing.Size(35, 18)
        Me.lblSP7.TabIndex = 26
        Me.lblSP7.Text = "7"
        Me.lblSP7.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP7.Visible = False
        '
        'tbxSP6
        '
        Me.tbxSP6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP6.Location = New System.Drawing.Point(232, 307)
        Me.tbxSP6.Name = "tbxSP6"
        Me.tbxSP6.ReadOnly = True
        Me.tbxSP6.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP6.TabIndex = 25
        Me.tbxSP6.Visible = False
        '
        'lblSP6
        '
        Me.lblSP6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP6.Location = New System.Drawing.Point(191, 308)
        Me.lblSP6.Name = "lblSP6"
        Me.lblSP6.Size = New System.Drawing.Size(35, 18)
        Me.lblSP6.TabIndex = 24
        Me.lblSP6.Text = "6"
        Me.lblSP6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP6.Visible = False
        '
        'tbxSP5
        '
        Me.tbxSP5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP5.Location = New System.Drawing.Point(232, 278)
        Me.tbxSP5.Name = "tbxSP5"
        Me.tbxSP5.ReadOnly = True
        Me.tbxSP5.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP5.TabIndex = 23
        Me.tbxSP5.Visible = False
        '
        'lblSP5
        '
        Me.lblSP5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP5.Location = New System.Drawing.Point(191, 279)
        Me.lblSP5.Name = "lblSP5"
        Me.lblSP5.Size = New System.Drawing.Size(35, 18)
        Me.lblSP5.TabIndex = 22
        Me.lblSP5.Text = "5"
        Me.lblSP5.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP5.Visible = False
        '
        'tbxSP12
        '
        Me.tbxSP12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP12.Location = New System.Drawing.Point(407, 250)
        Me.tbxSP12.Name = "tbxSP12"
        Me.tbxSP12.ReadOnly = True
        Me.tbxSP12.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP12.TabIndex = 37
        Me.tbxSP12.Visible = False
        '
        'lblSP12
        '
        Me.lblSP12.AutoSize = True
        Me.lblSP12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP12.Location = New System.Drawing.Point(378, 251)
        Me.lblSP12.Name = "lblSP12"
        Me.lblSP12.Size = New System.Drawing.Size(24, 18)
        Me.lblSP12.TabIndex = 36
        Me.lblSP12.Text = "12"
        Me.lblSP12.Visible = False
        '
        'tbxSP11
        '
        Me.tbxSP11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP11.Location = New System.Drawing.Point(407, 221)
        Me.tbxSP11.Name = "tbxSP11"
        Me.tbxSP11.ReadOnly = True
        Me.tbxSP11.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP11.TabIndex = 35
        Me.tbxSP11.Visible = False
        '
        'lblSP11
        '
        Me.lblSP11.AutoSize = True
        Me.lblSP11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP11.Location = New System.Drawing.Point(378, 222)
        Me.lblSP11.Name = "lblSP11"
        Me.lblSP11.Size = New System.Drawing.Size(24, 18)
        Me.lblSP11.TabIndex = 34
        Me.lblSP11.Text = "11"
        Me.lblSP11.Visible = False
        '
        'tbxSP10
        '
        Me.tbxSP10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP10.Location = New System.Drawing.Point(407, 192)
        Me.tbxSP10.Name = "tbxSP10"
        Me.tbxSP10.ReadOnly = True
        Me.tbxSP10.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP10.TabIndex = 33
        Me.tbxSP10.Visible = False
        '
        'lblSP10
        '
        Me.lblSP10.AutoSize = True
        Me.lblSP10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP10.Location = New System.Drawing.Point(378, 193)
        Me.lblSP10.Name = "lblSP10"
        Me.lblSP10.Size = New System.Drawing.Size(24, 18)
        Me.lblSP10.TabIndex = 32
        Me.lblSP10.Text = "10"
        Me.lblSP10.Visible = False
        '
        'tbxSP9
        '
        Me.tbxSP9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP9.Location = New System.Drawing.Point(407, 163)
        Me.tbxSP9.Name = "tbxSP9"
        Me.tbxSP9.ReadOnly = True
        Me.tbxSP9.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP9.TabIndex = 31
        Me.tbxSP9.Visible = False
        '
        'lblSP9
        '
        Me.lblSP9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP9.Location = New System.Drawing.Point(351, 164)
        Me.lblSP9.Name = "lblSP9"
        Me.lblSP9.Size = New System.Drawing.Size(50, 18)
        Me.lblSP9.TabIndex = 30
        Me.lblSP9.Text = "9"
        Me.lblSP9.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblSP9.Visible = False
        '
        'tbxSP16
        '
        Me.tbxSP16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP16.Location = New System.Drawing.Point(407, 365)
        Me.tbxSP16.Name = "tbxSP16"
        Me.tbxSP16.ReadOnly = True
        Me.tbxSP16.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP16.TabIndex = 45
        Me.tbxSP16.Visible = False
        '
        'lblSP16
        '
        Me.lblSP16.AutoSize = True
        Me.lblSP16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP16.Location = New System.Drawing.Point(378, 366)
        Me.lblSP16.Name = "lblSP16"
        Me.lblSP16.Size = New System.Drawing.Size(24, 18)
        Me.lblSP16.TabIndex = 44
        Me.lblSP16.Text = "16"
        Me.lblSP16.Visible = False
        '
        'tbxSP15
        '
        Me.tbxSP15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP15.Location = New System.Drawing.Point(407, 336)
        Me.tbxSP15.Name = "tbxSP15"
        Me.tbxSP15.ReadOnly = True
        Me.tbxSP15.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP15.TabIndex = 43
        Me.tbxSP15.Visible = False
        '
        'lblSP15
        '
        Me.lblSP15.AutoSize = True
        Me.lblSP15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP15.Location = New System.Drawing.Point(378, 337)
        Me.lblSP15.Name = "lblSP15"
        Me.lblSP15.Size = New System.Drawing.Size(24, 18)
        Me.lblSP15.TabIndex = 42
        Me.lblSP15.Text = "15"
        Me.lblSP15.Visible = False
        '
        'tbxSP14
        '
        Me.tbxSP14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP14.Location = New System.Drawing.Point(407, 307)
        Me.tbxSP14.Name = "tbxSP14"
        Me.tbxSP14.ReadOnly = True
        Me.tbxSP14.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP14.TabIndex = 41
        Me.tbxSP14.Visible = False
        '
        'lblSP14
        '
        Me.lblSP14.AutoSize = True
        Me.lblSP14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP14.Location = New System.Drawing.Point(378, 308)
        Me.lblSP14.Name = "lblSP14"
        Me.lblSP14.Size = New System.Drawing.Size(24, 18)
        Me.lblSP14.TabIndex = 40
        Me.lblSP14.Text = "14"
        Me.lblSP14.Visible = False
        '
        'tbxSP13
        '
        Me.tbxSP13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP13.Location = New System.Drawing.Point(407, 278)
        Me.tbxSP13.Name = "tbxSP13"
        Me.tbxSP13.ReadOnly = True
        Me.tbxSP13.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP13.TabIndex = 39
        Me.tbxSP13.Visible = False
        '
        'lblSP13
        '
        Me.lblSP13.AutoSize = True
        Me.lblSP13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP13.Location = New System.Drawing.Point(378, 279)
        Me.lblSP13.Name = "lblSP13"
        Me.lblSP13.Size = New System.Drawing.Size(24, 18)
        Me.lblSP13.TabIndex = 38
        Me.lblSP13.Text = "13"
        Me.lblSP13.Visible = False
        '
        'tbxSP24
        '
        Me.tbxSP24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP24.Location = New System.Drawing.Point(582, 364)
        Me.tbxSP24.Name = "tbxSP24"
        Me.tbxSP24.ReadOnly = True
        Me.tbxSP24.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP24.TabIndex = 61
        Me.tbxSP24.Visible = False
        '
        'lblSP24
        '
        Me.lblSP24.AutoSize = True
        Me.lblSP24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP24.Location = New System.Drawing.Point(553, 365)
        Me.lblSP24.Name = "lblSP24"
        Me.lblSP24.Size = New System.Drawing.Size(24, 18)
        Me.lblSP24.TabIndex = 60
        Me.lblSP24.Text = "24"
        Me.lblSP24.Visible = False
        '
        'tbxSP23
        '
        Me.tbxSP23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP23.Location = New System.Drawing.Point(582, 335)
        Me.tbxSP23.Name = "tbxSP23"
        Me.tbxSP23.ReadOnly = True
        Me.tbxSP23.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP23.TabIndex = 59
        Me.tbxSP23.Visible = False
        '
        'lblSP23
        '
        Me.lblSP23.AutoSize = True
        Me.lblSP23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP23.Location = New System.Drawing.Point(553, 336)
        Me.lblSP23.Name = "lblSP23"
        Me.lblSP23.Size = New System.Drawing.Size(24, 18)
        Me.lblSP23.TabIndex = 58
        Me.lblSP23.Text = "23"
        Me.lblSP23.Visible = False
        '
        'tbxSP22
        '
        Me.tbxSP22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP22.Location = New System.Drawing.Point(582, 306)
        Me.tbxSP22.Name = "tbxSP22"
        Me.tbxSP22.ReadOnly = True
        Me.tbxSP22.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP22.TabIndex = 57
        Me.tbxSP22.Visible = False
        '
        'lblSP22
        '
        Me.lblSP22.AutoSize = True
        Me.lblSP22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP22.Location = New System.Drawing.Point(553, 307)
        Me.lblSP22.Name = "lblSP22"
        Me.lblSP22.Size = New System.Drawing.Size(24, 18)
        Me.lblSP22.TabIndex = 56
        Me.lblSP22.Text = "22"
        Me.lblSP22.Visible = False
        '
        'tbxSP21
        '
        Me.tbxSP21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP21.Location = New System.Drawing.Point(582, 277)
        Me.tbxSP21.Name = "tbxSP21"
        Me.tbxSP21.ReadOnly = True
        Me.tbxSP21.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP21.TabIndex = 55
        Me.tbxSP21.Visible = False
        '
        'lblSP21
        '
        Me.lblSP21.AutoSize = True
        Me.lblSP21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP21.Location = New System.Drawing.Point(553, 278)
        Me.lblSP21.Name = "lblSP21"
        Me.lblSP21.Size = New System.Drawing.Size(24, 18)
        Me.lblSP21.TabIndex = 54
        Me.lblSP21.Text = "21"
        Me.lblSP21.Visible = False
        '
        'tbxSP20
        '
        Me.tbxSP20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP20.Location = New System.Drawing.Point(582, 249)
        Me.tbxSP20.Name = "tbxSP20"
        Me.tbxSP20.ReadOnly = True
        Me.tbxSP20.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP20.TabIndex = 53
        Me.tbxSP20.Visible = False
        '
        'lblSP20
        '
        Me.lblSP20.AutoSize = True
        Me.lblSP20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP20.Location = New System.Drawing.Point(553, 250)
        Me.lblSP20.Name = "lblSP20"
        Me.lblSP20.Size = New System.Drawing.Size(24, 18)
        Me.lblSP20.TabIndex = 52
        Me.lblSP20.Text = "20"
        Me.lblSP20.Visible = False
        '
        'tbxSP19
        '
        Me.tbxSP19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP19.Location = New System.Drawing.Point(582, 220)
        Me.tbxSP19.Name = "tbxSP19"
        Me.tbxSP19.ReadOnly = True
        Me.tbxSP19.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP19.TabIndex = 51
        Me.tbxSP19.Visible = False
        '
        'lblSP19
        '
        Me.lblSP19.AutoSize = True
        Me.lblSP19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP19.Location = New System.Drawing.Point(553, 221)
        Me.lblSP19.Name = "lblSP19"
        Me.lblSP19.Size = New System.Drawing.Size(24, 18)
        Me.lblSP19.TabIndex = 50
        Me.lblSP19.Text = "19"
        Me.lblSP19.Visible = False
        '
        'tbxSP18
        '
        Me.tbxSP18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP18.Location = New System.Drawing.Point(582, 191)
        Me.tbxSP18.Name = "tbxSP18"
        Me.tbxSP18.ReadOnly = True
        Me.tbxSP18.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP18.TabIndex = 49
        Me.tbxSP18.Visible = False
        '
        'lblSP18
        '
        Me.lblSP18.AutoSize = True
        Me.lblSP18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP18.Location = New System.Drawing.Point(553, 192)
        Me.lblSP18.Name = "lblSP18"
        Me.lblSP18.Size = New System.Drawing.Size(24, 18)
        Me.lblSP18.TabIndex = 48
        Me.lblSP18.Text = "18"
        Me.lblSP18.Visible = False
        '
        'tbxSP17
        '
        Me.tbxSP17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSP17.Location = New System.Drawing.Point(582, 162)
        Me.tbxSP17.Name = "tbxSP17"
        Me.tbxSP17.ReadOnly = True
        Me.tbxSP17.Size = New System.Drawing.Size(122, 23)
        Me.tbxSP17.TabIndex = 47
        Me.tbxSP17.Visible = False
        '
        'lblSP17
        '
        Me.lblSP17.AutoSize = True
        Me.lblSP17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSP17.Location = New System.Drawing.Point(553, 163)
        Me.lblSP17.Name = "lblSP17"
        Me.lblSP17.Size = New System.Drawing.Size(24, 18)
        Me.lblSP17.TabIndex = 46
        Me.lblSP17.Text = "17"
        Me.lblSP17.Visible = False
        '
        'lblSystemType
        '
        Me.lblSystemType.AutoSize = True
        Me.lblSystemType.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemType.Location = New System.Drawing.Point(20, 295)
        Me.lblSystemType.Name = "lblSystemType"
        Me.lblSystemType.Size = New System.Drawing.Size(117, 20)
        Me.lblSystemType.TabIndex = 62
        Me.lblSystemType.Text = "System Type"
        '
        'tbxSystemType
        '
        Me.tbxSystemType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSystemType.Location = New System.Drawing.Point(43, 326)
        Me.tbxSystemType.Name = "tbxSystemType"
        Me.tbxSystemType.ReadOnly = True
        Me.tbxSystemType.Size = New System.Drawing.Size(100, 23)
        Me.tbxSystemType.TabIndex = 63
        '
        'btnPreviousSP
        '
        Me.btnPreviousSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPreviousSP.Location = New System.Drawing.Point(232, 394)
        Me.btnPreviousSP.Name = "btnPreviousSP"
        Me.btnPreviousSP.Size = New System.Drawing.Size(122, 33)
        Me.btnPreviousSP.TabIndex = 64
        Me.btnPreviousSP.Text = "<<- Previous"
        Me.btnPreviousSP.UseVisualStyleBackColor = True
        Me.btnPreviousSP.Visible = False
        '
        'btnNextSP
        '
        Me.btnNextSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNextSP.Location = New System.Drawing.Point(582, 393)
        Me.btnNextSP.Name = "btnNextSP"
        Me.btnNextSP.Size = New System.Drawing.Size(122, 33)
        Me.btnNextSP.TabIndex = 65
        Me.btnNextSP.Text = "Next  ->>"
        Me.btnNextSP.UseVisualStyleBackColor = True
        Me.btnNextSP.Visible = False
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Location = New System.Drawing.Point(43, 448)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(165, 33)
        Me.btnSave.TabIndex = 66
        Me.btnSave.Text = "Save to Registry"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(543, 448)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(161, 33)
        Me.btnQuit.TabIndex = 67
        Me.btnQuit.Text = "Quit without Saving"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(20, 368)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(145, 20)
        Me.Label5.TabIndex = 68
        Me.Label5.Text = "Meter Read Day"
        '
        'tbxMeterRead
        '
        Me.tbxMeterRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxMeterRead.Location = New System.Drawing.Point(43, 400)
        Me.tbxMeterRead.Name = "tbxMeterRead"
        Me.tbxMeterRead.ReadOnly = True
        Me.tbxMeterRead.Size = New System.Drawing.Size(40, 23)
        Me.tbxMeterRead.TabIndex = 69
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "G:\W10User\Documents\HIstoryEditor\Package\Current\TEDHistoryEditor.chm"
        '
        'FormRegistry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(748, 508)
        Me.Controls.Add(Me.tbxMeterRead)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnNextSP)
        Me.Controls.Add(Me.btnPreviousSP)
        Me.Controls.Add(Me.tbxSystemType)
        Me.Controls.Add(Me.lblSystemType)
        Me.Controls.Add(Me.tbxSP24)
        Me.Controls.Add(Me.lblSP24)
        Me.Controls.Add(Me.tbxSP23)
        Me.Controls.Add(Me.lblSP23)
        Me.Controls.Add(Me.tbxSP22)
        Me.Controls.Add(Me.lblSP22)
        Me.Controls.Add(Me.tbxSP21)
        Me.Controls.Add(Me.lblSP21)
        Me.Controls.Add(Me.tbxSP20)
        Me.Controls.Add(Me.lblSP20)
        Me.Controls.Add(Me.tbxSP19)
        Me.Controls.Add(Me.lblSP19)
        Me.Controls.Add(Me.tbxSP18)
        Me.Controls.Add(Me.lblSP18)
        Me.Controls.Add(Me.tbxSP17)
        Me.Controls.Add(Me.lblSP17)
        Me.Controls.Add(Me.tbxSP16)
        Me.Controls.Add(Me.lblSP16)
        Me.Controls.Add(Me.tbxSP15)
        Me.Controls.Add(Me.lblSP15)
        Me.Controls.Add(Me.tbxSP14)
        Me.Controls.Add(Me.lblSP14)
        Me.Controls.Add(Me.tbxSP13)
        Me.Controls.Add(Me.lblSP13)
        Me.Controls.Add(Me.tbxSP12)
        Me.Controls.Add(Me.lblSP12)
        Me.Controls.Add(Me.tbxSP11)
        Me.Controls.Add(Me.lblSP11)
        Me.Controls.Add(Me.tbxSP10)
        Me.Controls.Add(Me.lblSP10)
        Me.Controls.Add(Me.tbxSP9)
        Me.Controls.Add(Me.lblSP9)
        Me.Controls.Add(Me.tbxSP8)
        Me.Controls.Add(Me.lblSP8)
        Me.Controls.Add(Me.tbxSP7)
        Me.Controls.Add(Me.lblSP7)
        Me.Controls.Add(Me.tbxSP6)
        Me.Controls.Add(Me.lblSP6)
        Me.Controls.Add(Me.tbxSP5)
        Me.Controls.Add(Me.lblSP5)
        Me.Controls.Add(Me.tbxSP4)
        Me.Controls.Add(Me.lblSP4)
        Me.Controls.Add(Me.tbxSP3)
        Me.Controls.Add(Me.lblSP3)
        Me.Controls.Add(Me.tbxSP2)
        Me.Controls.Add(Me.lblSP2)
        Me.Controls.Add(Me.tbxSP1)
        Me.Controls.Add(Me.lblSP1)
        Me.Controls.Add(Me.tbxMTU4)
        Me.Controls.Add(Me.lblMTU4)
        Me.Controls.Add(Me.tbxMTU3)
        Me.Controls.Add(Me.lblMTU3)
        Me.Controls.Add(Me.tbxMTU2)
        Me.Controls.Add(Me.lblMTU2)
        Me.Controls.Add(Me.tbxMTU1)
        Me.Controls.Add(Me.lblMTU1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnAutofill)
        Me.Controls.Add(Me.tbxAddress)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.HelpProvider1.SetHelpKeyword(Me, "1100")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "FormRegistry"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Text = "System Data Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbxAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnAutofill As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblMTU1 As System.Windows.Forms.Label
    Friend WithEvents tbxMTU1 As System.Windows.Forms.TextBox
    Friend WithEvents tbxMTU2 As System.Windows.Forms.TextBox
    Friend WithEvents lblMTU2 As System.Windows.Forms.Label
    Friend WithEvents tbxMTU3 As System.Windows.Forms.TextBox
    Friend WithEvents lblMTU3 As System.Windows.Forms.Label
    Friend WithEvents tbxMTU4 As System.Windows.Forms.TextBox
    Friend WithEvents lblMTU4 As System.Windows.Forms.Label
    Friend WithEvents tbxSP1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP1 As System.Windows.Forms.Label
    Friend WithEvents tbxSP2 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP2 As System.Windows.Forms.Label
    Friend WithEvents tbxSP3 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP3 As System.Windows.Forms.Label
    Friend WithEvents tbxSP4 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP4 As System.Windows.Forms.Label
    Friend WithEvents tbxSP8 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP8 As System.Windows.Forms.Label
    Friend WithEvents tbxSP7 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP7 As System.Windows.Forms.Label
    Friend WithEvents tbxSP6 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP6 As System.Windows.Forms.Label
    Friend WithEvents tbxSP5 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP5 As System.Windows.Forms.Label
    Friend WithEvents tbxSP12 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP12 As System.Windows.Forms.Label
    Friend WithEvents tbxSP11 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP11 As System.Windows.Forms.Label
    Friend WithEvents tbxSP10 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP10 As System.Windows.Forms.Label
    Friend WithEvents tbxSP9 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP9 As System.Windows.Forms.Label
    Friend WithEvents tbxSP16 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP16 As System.Windows.Forms.Label
    Friend WithEvents tbxSP15 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP15 As System.Windows.Forms.Label
    Friend WithEvents tbxSP14 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP14 As System.Windows.Forms.Label
    Friend WithEvents tbxSP13 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP13 As System.Windows.Forms.Label
    Friend WithEvents tbxSP24 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP24 As System.Windows.Forms.Label
    Friend WithEvents tbxSP23 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP23 As System.Windows.Forms.Label
    Friend WithEvents tbxSP22 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP22 As System.Windows.Forms.Label
    Friend WithEvents tbxSP21 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP21 As System.Windows.Forms.Label
    Friend WithEvents tbxSP20 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP20 As System.Windows.Forms.Label
    Friend WithEvents tbxSP19 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP19 As System.Windows.Forms.Label
    Friend WithEvents tbxSP18 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP18 As System.Windows.Forms.Label
    Friend WithEvents tbxSP17 As System.Windows.Forms.TextBox
    Friend WithEvents lblSP17 As System.Windows.Forms.Label
    Friend WithEvents lblSystemType As System.Windows.Forms.Label
    Friend WithEvents tbxSystemType As System.Windows.Forms.TextBox
    Friend WithEvents btnPreviousSP As System.Windows.Forms.Button
    Friend WithEvents btnNextSP As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbxMeterRead As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
