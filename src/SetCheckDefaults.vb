''' <summary>
''' This class defines the form that enables the default data options to be specified
''' </summary>
Public Class SetCheckDefaults

    ''' <summary>
    ''' VB array bounds are upper indices, giving four duplicate options and six missing-data
    ''' options. Each index equals the Value given to that item.
    ''' </summary>
    Private lbiDups(3) As ListBoxItem
    Private lbiMissing(5) As ListBoxItem
    ''' <summary>
    ''' Stays False while the lists are being bound, so the selection handler ignores events raised
    ''' by the binding itself.
    ''' </summary>
    Private blLBXInitialized As Boolean

    ''' <summary>
    ''' Runs at form startup and sets the initial values for the form elements
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SetCheckDefaults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set up initial values of the form elements
        blLBXInitialized = False ' to avoid race conditions in missing data event handler
        ' Binding a DataSource raises SelectedIndexChanged. The flag only becomes True after both
        ' lists are bound, so no confirmation prompt appears during load.
        Load_Listboxes()
        ' Falls back to the recommended options when no defaults have been stored yet.
        If CheckDefaultsSet Then
            ' we have a previously specified setting.
            lbxDup.SelectedIndex = DupDeleteDefault
            lbxMissing.SelectedIndex = GapFillDefault
        Else
            ' use the recommended settings
            lbxDup.SelectedIndex = DupDeleteSetting.EarlyValues
            lbxMissing.SelectedIndex = GapFillSetting.AvgValue
        End If
        ' The value fields start hidden and are shown only after the Specify option is confirmed.
        lblCost.Visible = False
        tbxCost.Visible = False
        lblPower.Visible = False
        tbxPower.Visible = False
        ' The caller must set Tag before showing the form. An unset Tag leaves this label blank.
        lblDataBase.Text = Tag ' Tag property is set by calling form
    End Sub

    ''' <summary>
    ''' Initializes the Dropdown listboxes with the options available
    ''' </summary>
    Private Sub Load_Listboxes()
        ' Initialise listboxes
        lbiDups(0) = New Globals.ListBoxItem(DupDeleteSetting.None, "Do Nothing")
        lbiDups(1) = New Globals.ListBoxItem(DupDeleteSetting.EarlyValues, "Keep last recorded version")
        lbiDups(2) = New Globals.ListBoxItem(DupDeleteSetting.LaterValues, "Keep first recorded version")
        lbiDups(3) = New Globals.ListBoxItem(DupDeleteSetting.Ask, "Display all values and prompt for decision")
        lbiMissing(0) = New Globals.ListBoxItem(GapFillSetting.None, "Do Nothing")
        lbiMissing(1) = New Globals.ListBoxItem(GapFillSetting.PreviousValue, "Use values from last valid record")
        lbiMissing(2) = New Globals.ListBoxItem(GapFillSetting.NextValue, "Use values from next valid record")
        lbiMissing(3) = New Globals.ListBoxItem(GapFillSetting.AvgValue, "Use average of values from adjacent valid records")
        lbiMissing(4) = New Globals.ListBoxItem(GapFillSetting.Specify, "Specify values below")
        lbiMissing(5) = New Globals.ListBoxItem(GapFillSetting.Zero, "Fill with Zeros")
        ' Name and Value are properties of ListBoxItem, so SelectedValue returns the number that
        ' is compared with GapFillSetting.
        lbxDup.DataSource = lbiDups
        lbxDup.DisplayMember = "Name"
        lbxDup.ValueMember = "Value"
        lbxMissing.DataSource = lbiMissing
        lbxMissing.DisplayMember = "Name"
        lbxMissing.ValueMember = "Value"
        blLBXInitialized = True
    End Sub

    ''' <summary>
    ''' 'specify' option selected is a special case, requiring essentially a zero fill event followed by an update
    ''' statement - as the db will not record the specified value unless it is a table cell being filled. To allow
    ''' re-use of existing classes and code, this option is implemented by specifying appropriate scriptname for 
    ''' a followon standard updateselectedcells call. It is considered inappropriate to overwrite a global setting
    ''' by specifying values on a per-table basis - hence the 'save global' option is removed when this option is 
    ''' selected, and a caution given to the user.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lbxMissing_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxMissing.SelectedIndexChanged
        ' We wish to avoid race conditions either at startup, or otherwise when this event is not expected
        If blLBXInitialized = False Then Exit Sub
        ' Special case - selection of this item requires changed tasks so that the db is updated
        If lbxMissing.SelectedValue = GapFillSetting.Specify Then
            ' Specify only works per table, so the user is warned before the value fields appear.
            Dim dlgResult As DialogResult = MsgBox("These settings will only apply to the table " & _
                                                   "currently being checked. Any existing global " & _
                                                   "settings will be unchanged", MsgBoxStyle.OkCancel, _
                                                   "Confirm Specify Setting")
            If dlgResult = MsgBoxResult.Ok Then
                ' Specify selected, so we need the other fields available
                lblCost.Visible = True
                tbxCost.Visible = True
                lblPower.Visible = True
                tbxPower.Visible = True
                ' The global save is hidden so that entered values are never stored as the global
                ' default.
                btnSaveGlobal.Visible = False
            Else ' User does not wish to proceed
                ' Reselecting the stored default raises this handler again, and that pass restores
                ' the normal layout.
                lbxMissing.SelectedIndex = GapFillDefault
            End If
        Else
            ' Any other option hides the value fields and restores the global save button.
            lblCost.Visible = False
            tbxCost.Visible = False
            lblPower.Visible = False
            tbxPower.Visible = False
            btnSaveGlobal.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Normal flow for this form - when specified by user, updates the global settings
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSaveGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveGlobal.Click
        ' The stored defaults are the numeric Values of the chosen items. The button's
        ' DialogResult of Yes reports the global save to the caller.
        GapFillDefault = lbxMissing.SelectedValue
        DupDeleteDefault = lbxDup.SelectedValue
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' An alternative here is to make a copy of the global data object and then only update that on a per-table 
    ''' basis - then when the user is ready to decide whether to accept the per-table changes, the global options
    ''' are only accessed (and updated if desired) after return to the calling form. This allows the other code
    ''' to be reused.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSaveCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveCurrent.Click
        ' All data saving occurs to the current table being evaluated, as the fillselected routine will check
        ' to see if the global defaults have been specified and if so use those values. Accordingly, more 
        ' checking is required when the specify option is chosen.
        If lbxMissing.SelectedValue = GapFillSetting.Specify Then
            ' The Validating handlers only run when focus leaves a box, so both texts are checked
            ' again here.
            If Not IsNumeric(tbxPower.Text) OrElse Not IsNumeric(tbxCost.Text) Then
                MsgBox("Number Required")
                Exit Sub
            End If
            ' The text converts to Single after passing IsNumeric, so "2.5" becomes 2.5.
            Dim sngPower As Single = tbxPower.Text
            Dim sngCost As Single = tbxCost.Text
            ' check that neither value is zero - if so, then implement zerofill
            If sngPower = 0 And sngCost = 0 Then
                ' Both values being zero is the same as the zero-fill option, so the user has to
                ' confirm it.
                Dim dlgResult As DialogResult = MsgBox("The preferred way of specifying 'zero filling' is normally to " & _
                                                       "specify that option from the dropdown box. Are you sure?", _
                                                       MsgBoxStyle.YesNo, "Specification Fields both zero")
                ' Any answer but Yes exits without setting DialogResult, so the dialog stays open
                ' for changes.
                If dlgResult <> MsgBoxResult.Yes Then
                    'Return to the form for reconsideration
                    Me.Visible = True
                    Exit Sub
                End If
            ElseIf (sngPower < 0 And sngCost > 0) Or (sngPower > 0 And sngCost < 0) Then
                ' Opposite signs, for example power 5 with cost -1, need confirmation. A zero
                ' paired with any nonzero value passes without a prompt.
                Dim dlgResult As DialogResult = MsgBox("The Power and Cost values are of opposite sign " & _
                                                       "(one is negative and the other is positive). Are you sure?", _
                                                       MsgBoxStyle.YesNo, "Specification Fields both zero")
                If dlgResult <> MsgBoxResult.Yes Then
                    'Return to the form for reconsideration
                    Me.Visible = True
                    Exit Sub
                End If
            End If
        End If
        ' Reached for any option, and for Specify only after the checks or confirmations above. OK
        ' tells the caller to apply the selections to this table only, since no default is written
        ' here.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The original implementation of GapFillDefault is as a global variable - if we wish to implement a per-table
    ''' version of this check then we'd want all variables accepted/declined input by users to be held on a per-table
    ''' basis, and only entered into global defaults if the user specifies that. Leave for another day potentially
    ''' but the changes would be largely in this form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' The button's DialogResult of Cancel reaches the caller, and no settings are changed.
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Setting e.Cancel keeps focus in the box until it holds a number, so an empty entry cannot be
    ''' left behind.
    ''' </summary>
    Private Sub tbxPower_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbxPower.Validating
        Dim errorMsg As String
        If tbxPower.Text.Length = 0 Then
            ' Cancel the event and select
            ' the TextBox control's text
            ' to indicate to the user
            ' that the entered text is
            ' not valid.
            errorMsg = "A numeric entry is required - explicitly enter 0 if that is what you wish to specify"
            e.Cancel = True
            ErrorProvider1.SetError(tbxPower, errorMsg)
        ElseIf Not IsNumeric(tbxPower.Text) Then
            errorMsg = "Number Required"
            e.Cancel = True
            ErrorProvider1.SetError(tbxPower, errorMsg)
        End If
    End Sub

    ''' <summary>
    ''' Clears the error marker once the box holds a number.
    ''' </summary>
    Private Sub tbxPower_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxPower.Validated
        ' If all conditions have been met, clear the error provider of errors.
        ErrorProvider1.SetError(tbxPower, Nothing)
    End Sub

    ''' <summary>
    ''' Same rules as the power box: empty or non-numeric text keeps focus here.
    ''' </summary>
    Private Sub tbxCost_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tbxCost.Validating
        Dim errorMsg As String
        If tbxCost.Text.Length = 0 Then
            ' Cancel the event and select
            ' the TextBox control's text
            ' to indicate to the user
            ' that the entered text is
            ' not valid.
            errorMsg = "A numeric entry is required - explicitly enter 0 if that is what you wish to use."
            e.Cancel = True
            ErrorProvider1.SetError(tbxCost, errorMsg)
        ElseIf Not IsNumeric(tbxCost.Text) Then
            errorMsg = "Number Required"
            e.Cancel = True
            ErrorProvider1.SetError(tbxCost, errorMsg)
        End If
    End Sub

    Private Sub tbxCost_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxCost.Validated
        ' If all conditions have been met, clear the error provider of errors.
        ErrorProvider1.SetError(tbxCost, Nothing)
    End Sub

End Class
