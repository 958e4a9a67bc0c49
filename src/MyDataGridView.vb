''' <summary>
''' A subclass of the standard Windows Datagridview control allowing certain keys to be blocked from acting
''' </summary>
Public Class MyDataGridView
    Inherits Windows.Forms.DataGridView
    ''' <summary>
    ''' Only one of these three flags is true at a time, because each setter clears the other two
    ''' when set to True. Setting a flag to False leaves the others unchanged, so every key block
    ''' can be off at once.
    ''' </summary>
    Private blDisableNavKeys As Boolean = False
    Private blDisableDownArrow As Boolean = False
    Private blDisableArrowKeys As Boolean = False

    ''' <summary>
    ''' This property determines whether no keystrokes (page up/down, arrow, tab, home, etc.), will move the cursor
    ''' </summary>
    ''' <returns>
    ''' Current State
    ''' </returns>
    Property DisableNavKeys As Boolean
        Get
            DisableNavKeys = blDisableNavKeys
        End Get
        Set(Disable As Boolean)
            blDisableNavKeys = Disable
            If Disable Then
                blDisableDownArrow = False
                blDisableArrowKeys = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Determines whether the down arrow key will move the cursor down in the grid. Other navigation keys are unaffected.
    ''' </summary>
    ''' <returns></returns>
    Property DisableDownArrow As Boolean
        Get
            DisableDownArrow = blDisableDownArrow
        End Get
        Set(Disable As Boolean)
            blDisableDownArrow = Disable
            If Disable Then
                blDisableNavKeys = False
                blDisableArrowKeys = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Determines whether any of the four arrow keys will have any effect upon the cursor in the grid. Other navigation keys are unaffected
    ''' </summary>
    ''' <returns></returns>
    Property DisableArrowKeys As Boolean
        Get
            DisableArrowKeys = blDisableArrowKeys
        End Get
        Set(Disable As Boolean)
            blDisableArrowKeys = Disable
            If Disable Then
                blDisableNavKeys = False
                blDisableDownArrow = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' This function is called automatically by the grid for every keystroke. It can be used to override any key behaviours
    ''' </summary>
    ''' <param name="msg"></param>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Windows.Forms.Message, keyData As Windows.Forms.Keys) As Boolean
        On Error Resume Next
        If blDisableNavKeys Then
            ' WParam holds the bare virtual key code with no modifier bits, so Shift+Tab,
            ' Ctrl+Home and the like are blocked along with the plain keys.
            Select Case msg.WParam.ToInt32()
                Case Keys.Down, Keys.Up, Keys.Right, Keys.Left, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Tab
                    ' Returning True marks the key as handled, so the grid never moves the current
                    ' cell.
                    Return True
            End Select
        ElseIf blDisableArrowKeys Then
            Select Case msg.WParam.ToInt32()
                Case Keys.Down, Keys.Up, Keys.Right, Keys.Left
                    Return True
            End Select
        ElseIf blDisableDownArrow Then
            If msg.WParam.ToInt32() = Keys.Down Then Return True
        End If

        ' Keys that the active mode does not block fall through to the normal grid handling.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

End Class
