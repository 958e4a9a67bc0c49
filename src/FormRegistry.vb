Imports System.Net
Imports System.Xml
Imports Microsoft.Win32
Public Class FormRegistry

    Private blGotData As Boolean = False            ' Flag for data available to be saved - data obtained from TED ECC

    ' Private variables to hold obtained data which cannot be put directly in Registry or Globals
    Private intMTUConfig As Integer
    Private intMTUCount As Integer
    ''' <summary>
    ''' VB bounds are upper limits, so these arrays hold 5 and 33 elements, but only indices 0-3 and
    ''' 0-31 are read.
    ''' </summary>
    Private intMTUTypes(4) As Integer
    Private blMTUEnabled(4) As Boolean
    Private strMTUNames(4) As String

    ''' <summary>
    ''' Enabled flags are only ever set to True in this class, so they keep their values across
    ''' repeated retrievals on the same form.
    ''' </summary>
    Private blSPEnabled(32) As Boolean
    Private strSPNames(32) As String


    Private Sub FormRegistry_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Dir returns the name only when the file exists in the current directory. Otherwise the
        ' designer's absolute help path stays in use.
        If Dir(HELPFILE) = HELPFILE Then
            HelpProvider1.HelpNamespace = HELPFILE
        End If

        Prepare_Tooltips()          ' Set up variables to hold ToolTip defaults for each Textbox

        ' if address has been passed use it right away.

        If TEDECCAddress <> Nothing Then
            tbxAddress.Text = TEDECCAddress
            ' Calls the handler directly so a known address is retrieved as soon as the form
            ' opens.
            btnAutofill_Click(Me, New EventArgs)
        Else
            tbxAddress.Text = "TED6000"
        End If

        'Set DefaultButton

        Me.AcceptButton = btnAutofill

    End Sub

    Private Sub Prepare_Tooltips()  ' Set up variables to hold ToolTip defaults for each Textbox

        ' Assign ToolTips to Textboxes

        Dim tip1 As System.Windows.Forms.ToolTip
        tip1 = New System.Windows.Forms.ToolTip

        tip1.AutoPopDelay = 5000      '  Allow ToolTip to display for 5 seconds
        tip1.InitialDelay = 1000      '  ToolTip appears after 1 second
        tip1.ReshowDelay = 500        '  ToolTip will reappear quickly if multiple enabled Textboxes 
        tip1.ShowAlways = True        ' Always display a ToolTip, even when form not active

        tip1.SetToolTip(Me.tbxAddress, "Enter Network Address of TED ECC - default is TED6000")
        tip1.SetToolTip(Me.btnAutofill, "Click to check address and read in/refresh system information")

    End Sub

    Private Sub btnAutofill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutofill.Click
        Dim client As New WebClient()
        Dim address, webfile As String      ' used for getting data from files in ECC
        Dim counter As Integer
        Dim doc As New XmlDocument()

        ' Check if Address is set up

        If TEDECCAddress <> Nothing Then
            ' An address from the application settings overrides whatever was typed in the box.
            tbxAddress.Text = TEDECCAddress  ' Set up address in Textbox if being set in application settings
        ElseIf tbxAddress.Text = Nothing Then
            MsgBox("You must fill in the local address of the TED device before clicking this button", vbOKOnly + vbExclamation, "No TED address specified")
            tbxAddress.Select()
            Exit Sub
        End If

        ' Get basic system and network data and check that its contents are OK

        Try

            ' SystemSettings.xml

            address = "http://" & tbxAddress.Text & "/api/SystemSettings.xml"
            webfile = client.DownloadString(address)
            doc.LoadXml(webfile)

            ' Only direct children of the root element are read, so an XML declaration before it
            ' is passed over. Each must be an element; a comment or text node fails the cast and
            ' ends in the Catch.
            For Each feed As XmlElement In doc.DocumentElement
                With feed

                    ' The following are all "child items" of root: BasicInformation to V6 - DO NOT NEED ANY OF THEM

                    Select Case .Name

                        ' First level items

                        Case "NumberMTU"
                            ' Implicit string-to-Integer conversion. Non-numeric text throws and
                            ' is caught. This count comes from NumberMTU, not from how many MTUs
                            ' are enabled.
                            intMTUCount = .InnerXml

                        Case "MTUs"
                            For Each ChildNode As XmlElement In feed
                                If ChildNode.Name = "MTU" Then
                                    ' An MTUID of "000000" marks an unused MTU slot, so its name
                                    ' is not stored.
                                    If ChildNode.Item("MTUID").InnerXml = "000000" Then
                                        ' Don't change blMTUEnabled
                                    Else
                                        ' MTUNumber is 1-based, e.g. MTUNumber 3 fills slot 2. A
                                        ' number outside 1-5 throws and is caught below.
                                        strMTUNames(CInt(ChildNode.Item("MTUNumber").InnerXml) - 1) = ChildNode.Item("MTUDescription").InnerXml
                                        blMTUEnabled(CInt(ChildNode.Item("MTUNumber").InnerXml) - 1) = True
                                    End If
                                End If
                            Next

                        Case "Spyders"
                            counter = 0
                            For Each ChildNode As XmlElement In feed
                                If ChildNode.Name = "Spyder" Then
                                    For Each GrandChildNode As XmlElement In ChildNode
                                        If GrandChildNode.Name = "Group" Then
                                            ' counter runs across every Group of every Spyder, so
                                            ' slots fill in document order. A Spyder with 8 groups
                                            ' followed by a second one puts that second Spyder's
                                            ' first group in slot 8, shown as channel 9. More than
                                            ' 33 groups overflows the array, and the exception
                                            ' lands in the Catch.
                                            strSPNames(counter) = GrandChildNode.Item("Description").InnerXml
                                            ' The description is stored even when UseCT is "0".
                                            ' Only the enabled flag decides whether it is shown or
                                            ' saved.
                                            If GrandChildNode.Item("UseCT").InnerXml = "0" Then
                                                ' Don't change blSPEnabled
                                            Else
                                                blSPEnabled(counter) = True
                                            End If
                                            counter += 1
                                        End If
                                    Next
                                End If
                            Next

                        Case "Configuration"
                            For Each ChildNode As XmlElement In feed
                                With ChildNode
                                    Select Case .Name
                                        Case "SystemType"
                                            ' Values other than 0-2 display as "Undefined" but are
                                            ' still kept and saved as Config.
                                            intMTUConfig = .InnerXml
                                            Select Case intMTUConfig
                                                Case 0
                                                    tbxSystemType.Text = "Net Only"
                                                Case 1
                                                    tbxSystemType.Text = "Net + Gen"
                                                Case 2
                                                    tbxSystemType.Text = "Net + Load"
                                                Case Else
                                                    tbxSystemType.Text = "Undefined"
                                            End Select
                                            ' Type is not stored in Registry
                                        Case "MTUType1"
                                            intMTUTypes(0) = .InnerXml
                                        Case "MTUType2"
                                            intMTUTypes(1) = .InnerXml
                                        Case "MTUType3"
                                            intMTUTypes(2) = .InnerXml
                                        Case "MTUType4"
                                            intMTUTypes(3) = .InnerXml
                                    End Select
                                End With
                            Next

                    End Select
                End With

            Next

            ' Rate.xml - read in meter read date

            address = "http://" & tbxAddress.Text & "/api/Rate.xml"
            webfile = client.DownloadString(address)
            doc.LoadXml(webfile)

            For Each feed As XmlElement In doc.DocumentElement
                If feed.Name = "MeterReadDate" Then
                    tbxMeterRead.Text = feed.InnerXml
                End If
            Next


            '  all data read, so allow "save" to occur

            blGotData = True

            ' Catch any exception 

        Catch ex As Exception
            ' A failed retrieval blocks Save, so that no address is saved with data that did not
            ' come from it.
            blGotData = False
            MsgBox("Unable to obtain TED setup data. Either the address/URL you have given is incorrect, there is a network problem, or the ECC is malfunctioning. Please check the address you have entered and try again. If your TED system is working and everything seems to be correct, please contact support personnel.", vbOKOnly + vbExclamation, "TED data download failed")
            Exit Sub
        Finally

            ' Runs on both success and the early Exit Sub in the Catch.
            client = Nothing
        End Try

        ' Display required MTU, SP channels and Buttons to move to SPs beyond 24 if required

        ' A retrieval shows the first Spyder page, so a dialog showing the second goes back first.
        If lblSP1.Text <> "1" Then btnPreviousSP_Click(Me, New EventArgs)

        ' Step through array from 1 to 4

        For counter = 1 To 4
            ' This loop only shows boxes, it never hides them, so a later retrieval with fewer
            ' enabled MTUs leaves earlier boxes showing.
            If blMTUEnabled(counter - 1) Then
                Me.Controls.Item("tbxMTU" & counter.ToString).Visible = True
                Me.Controls.Item("lblMTU" & counter.ToString).Visible = True
                Me.Controls.Item("tbxMTU" & counter.ToString).Text = strMTUNames(counter - 1)
            End If
        Next

        '  Step through array from 1 to 24 to determine required channels

        For counter = 1 To 24
            ' Only 24 boxes exist. Channels 25-32 are reachable only through the Next button.
            If blSPEnabled(counter - 1) Then
                Me.Controls.Item("tbxSP" & counter.ToString).Visible = True
                Me.Controls.Item("lblSP" & counter.ToString).Visible = True
                Me.Controls.Item("tbxSP" & counter.ToString).Text = strSPNames(counter - 1)
            End If
        Next

        '  Is there anything to display in range 25-32? If so, make next SP button visible

        For counter = 25 To 32
            If blSPEnabled(counter - 1) Then
                btnNextSP.Visible = True
                Exit For
            End If
        Next


    End Sub

    Private Sub btnPreviousSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviousSP.Click

        Dim counter As Integer  ' general purpose counter 

        ' Check to see if Previous option is available

        If lblSP1.Text = "1" Then
            ' lblSP1 reading "1" means the first page (channels 1-24) is already showing.
            btnPreviousSP.Visible = False
            Exit Sub
        End If

        ' Suspending layout stops the form from re-laying out for each of the 48 controls changed
        ' below.
        Me.SuspendLayout()

        For counter = 1 To 24
            Me.Controls.Item("lblSP" & counter.ToString).Text = counter.ToString
            If blSPEnabled(counter - 1) Then
                Me.Controls.Item("tbxSP" & counter.ToString).Visible = True
                Me.Controls.Item("lblSP" & counter.ToString).Visible = True
                Me.Controls.Item("tbxSP" & counter.ToString).Text = strSPNames(counter - 1)
            Else
                Me.Controls.Item("tbxSP" & counter.ToString).Visible = False
                Me.Controls.Item("lblSP" & counter.ToString).Visible = False
            End If
        Next

        btnPreviousSP.Visible = False
        btnNextSP.Visible = True

        Me.ResumeLayout()

    End Sub

    Private Sub btnNextSP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextSP.Click

        Dim counter As Integer  ' general purpose counter 

        ' Check to see if Next option is available

        If Not lblSP1.Text = "1" Then
            ' Any lblSP1 text other than "1" means the second page is already showing.
            btnNextSP.Visible = False
            Exit Sub
        End If

        Me.SuspendLayout()

        '  Step through array from 9 to 32 to determine required channels

        For counter = 9 To 32
            ' The second page shows channels 9 to 32 in boxes 1 to 24. For example, channel 9
            ' goes to tbxSP1 and channel 32 to tbxSP24. The label carries the real channel
            ' number, which is how lblSP1.Text tells which page is showing.
            Me.Controls.Item("lblSP" & (counter - 8).ToString).Text = counter.ToString
            If blSPEnabled(counter - 1) Then
                Me.Controls.Item("tbxSP" & (counter - 8).ToString).Visible = True
                Me.Controls.Item("lblSP" & (counter - 8).ToString).Visible = True
                Me.Controls.Item("tbxSP" & (counter - 8).ToString).Text = strSPNames(counter - 1)
            Else
                Me.Controls.Item("tbxSP" & (counter - 8).ToString).Visible = False
                Me.Controls.Item("lblSP" & (counter - 8).ToString).Visible = False
            End If
        Next

        btnPreviousSP.Visible = True
        btnNextSP.Visible = False

        Me.ResumeLayout()


    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim i As Integer

        ' Check that there is data to save!

        If Not blGotData Then
            MsgBox("There is no data to save. Fill in the ECC Network address and press the 'Click to Retrieve Settings' button to read the ECC settings", vbOKOnly + vbExclamation, "No Data")
            Exit Sub
        End If

        ' First set Registry values then Globals values


        WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY, "Address", tbxAddress.Text, True)
        TEDECCAddress = tbxAddress.Text


        ' MTU Values

        MTUCount = intMTUCount    ' save number of MTUs to Registry AND Globals

        WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "Count", MTUCount, True)

        'Save MTU Config (Net only etc) to Registry AND Globals

        MTUConfig = intMTUConfig

        WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "Config", MTUConfig, False)

        ' Reset Spyders key in Registry

        WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\Spyders", Nothing, 0, True)

        ' Save Monthly Read date

        MeterReadDay = CInt(tbxMeterRead.Text)  ' Save Read date to Global too

        WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY, "MeterReadDay", MeterReadDay, True)


        ' Check each MTU entry - add to Registry and update globals

        For i = 1 To 4

            ' Check Enabled flags and save current values - if text exists, they should be true

            If blMTUEnabled(i - 1) Then

                ' Globals are written alongside the Registry, so the rest of the program sees the
                ' new setup without rereading it.
                MTUEnabled(i - 1) = blMTUEnabled(i - 1)    ' save Enabled value to Globals
                MTUNames(i - 1) = strMTUNames(i - 1)       ' save Name value to Globals

                ' save name and type to Registry

                WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "MTU" & i.ToString, strMTUNames(i - 1), False)
                MTUTypes(i - 1) = intMTUTypes(i - 1)       ' save MTU type to Globals...
                WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "MTU" & i.ToString & "Type", intMTUTypes(i - 1), False)

            Else

                ' MTU is not enabled 

                MTUEnabled(i - 1) = False                           ' Force update Enabled value in Globals
                MTUNames(i - 1) = Nothing                           ' Force empty name to clear in Globals
                MTUTypes(i - 1) = 0
                ' Values for disabled MTUs are deleted so stale names and types from an earlier
                ' setup don't remain.
                DeleteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "MTU" & i.ToString)
                DeleteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\MTUs", "MTU" & i.ToString & "Type")


            End If

        Next

        ' Check each SP entry (if enabled field set); add to Registry and update globals

        SpyderCount = 0
        For i = 1 To 32

            If blSPEnabled(i - 1) Then

                ' This counts enabled groups, not physical Spyder units.
                SpyderCount += 1
                SpChannelEnabled(i - 1) = True

                SpChannelNames(i - 1) = strSPNames(i - 1)       ' save Name value to Globals

                ' save name to Registry

                WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\Spyders", "Spyder" & i.ToString, strSPNames(i - 1), False)

            Else

                ' SP is not enabled 

                SpChannelEnabled(i - 1) = False                     ' Force update Enabled value in Globals
                SpChannelNames(i - 1) = Nothing                     ' Force empty name to clear in Globals

                ' Disabled channels are removed so names from an earlier setup don't remain.
                DeleteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\Spyders", "Spyder" & i.ToString)

            End If
        Next

        '  Save number of actual Spyders in use 

        WriteRegistry(Registry.CurrentUser, REGISTRYSUBKEY & "\Spyders", "Count", SpyderCount, False)

        ' Set here, not on the button, so that the dialog stays open when there is nothing to save.
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click

        If blGotData Then
            ' The prompt appears only after a retrieval; with nothing retrieved there is nothing
            ' to lose.
            If MsgBox("Quit without saving updated data in Registry?", vbYesNo, "Quit without saving") <> vbYes Then
                Exit Sub
            End If
        End If

        Me.Close()

    End Sub
End Class
