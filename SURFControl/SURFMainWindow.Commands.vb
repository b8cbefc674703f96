' Windows Forms handlers for the SURF main window: choosing a link type, finding COM ports or
' stored Ethernet records, opening the serial port or binding a UDP client, and building
' mode-change commands for the device. Commands are never sent here; each button writes a frame
' into ByteToSend and then sets RequestToSend, and the timers started at connect time carry the
' conversation on. SURFNames and SURFIPs are parallel arrays whose positions match the rows of
' lstRemoteIP. ConnectedSurfIndices maps a row of lstConnectedSurfs back to a record, and
' ActiveUDPPort names the row being worked with. DisableAllButtons and EnableAllButtons gate the
' controls around every exchange.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO.Ports
Imports System.Management
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading


Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

#Region "MainTab Code"

    ''' <summary>
    ''' Turns the command controls off while a command is pending or the link is down. Load and Save
    ''' Parameters stay enabled, so parameters can still be handled offline. The scroll flags are
    ''' cleared along with their buttons, and the RstOilh value cell is made read-only so it cannot
    ''' be edited while the buttons are off.
    ''' </summary>
    Public Sub DisableAllButtons()
        ''''' Disables all buttons. Used at start up to ensure the user does not click on any button before the
        ''''' parameters are loaded and when a communication error occurs with the SURF.
        OptionToolStrip.Enabled = False
        StartToolStrip.Enabled = False
        StopToolStrip.Enabled = False
        btnMainsOnly.Enabled = False
        btnManual.Enabled = False
        btnAuto.Enabled = False
        btnOff.Enabled = False
        btnTestModule.Enabled = False
        btnViewFault.Enabled = False
        btnSamplingOptions.Enabled = False
        btnStartSampling.Enabled = False
        btnStopSampling.Enabled = False
        btnGScroll.Enabled = False
        btnUScroll.Enabled = False
        ' The scrolling flags are cleared as well as the buttons, so no scroll carries on while
        ' the controls are off.
        G_V_Scrolling = False
        U_V_Scrolling = False
        btnLoadParameters.Enabled = True
        btnSaveParameters.Enabled = True
        DataGridView1.Rows(DGV_RstOilh).Cells(2).ReadOnly = True
        btnLoadFactorySettings.Enabled = False
        btnUpdateParameter.Enabled = False

    End Sub
    ''' <summary>
    ''' Undoes DisableAllButtons. The one exception is sampling: while Timer3 runs, only Stop
    ''' Sampling comes back, so Start and Options stay off until sampling ends.
    ''' </summary>
    Private Sub EnableAllButtons()
        ''''' Enables all buttons. Used once the parameters have been successfully loaded
        ''''' and during the communication with the SURF.
        OptionToolStrip.Enabled = True
        StartToolStrip.Enabled = True
        StopToolStrip.Enabled = True
        btnMainsOnly.Enabled = True
        btnManual.Enabled = True
        btnOff.Enabled = True
        btnAuto.Enabled = True
        btnViewFault.Enabled = True
        btnTestModule.Enabled = True
        ' Timer3 running is taken as sampling being in progress, so starting it again or changing
        ' its options is not offered.
        If Timer3.Enabled Then
            btnStopSampling.Enabled = True
        Else
            btnSamplingOptions.Enabled = True
            btnStartSampling.Enabled = True
            btnStopSampling.Enabled = True
        End If

        btnGScroll.Enabled = True
        btnUScroll.Enabled = True
        btnLoadParameters.Enabled = True
        btnSaveParameters.Enabled = True
        DataGridView1.Rows(DGV_RstOilh).Cells(2).ReadOnly = False
        btnLoadFactorySettings.Enabled = True
        btnUpdateParameter.Enabled = True

    End Sub

    ''' <summary>
    ''' Hides the modem and network preset rows, which are looked up per SurfVersion through the
    ''' Preset* tables. The server address and name rows exist only on the AMF model, so they are
    ''' touched only for that version.
    ''' </summary>
    Private Sub DisableAllESParameters()
        ''''' Difference between early models and this one is that tthe ethernet settings are no longer visible
        ''''' for the average user.
        DataGridView1.Rows(PresetModemType(SurfVersion)).Visible = False
        DataGridView1.Rows(PresetPhoneNb(SurfVersion)).Visible = False
        DataGridView1.Rows(PresetSiteID(SurfVersion)).Visible = False
        DataGridView1.Rows(PresetDHCP(SurfVersion)).Visible = False
        DataGridView1.Rows(PresetIPAddr(SurfVersion)).Visible = False
        DataGridView1.Rows(PresetSubnetMask(SurfVersion)).Visible = False
        DataGridView1.Rows(PresetGateway(SurfVersion)).Visible = False
        If SurfVersion = SurfVersionCode.SurfAMF Then
            DataGridView1.Rows(DGV_PresetServerIp).Visible = False
            DataGridView1.Rows(DGV_PresetServerName).Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Shows the same preset rows again and reloads the DHCP cell from Preset_Values. The address,
    ''' subnet and gateway rows are shown only when DHCP is off.
    ''' </summary>
    Private Sub EnableAllESParameters()
        ''''' Difference between early models and this one is that the ethernet settings are no longer visible
        ''''' for the average user.

        DataGridView1.Rows(PresetModemType(SurfVersion)).Visible = True
        DataGridView1.Rows(PresetPhoneNb(SurfVersion)).Visible = True
        DataGridView1.Rows(PresetSiteID(SurfVersion)).Visible = True
        DataGridView1.Rows(PresetDHCP(SurfVersion)).Visible = True
        If SurfVersion = SurfVersionCode.SurfAMF Then
            DataGridView1.Rows(DGV_PresetServerIp).Visible = True
            DataGridView1.Rows(DGV_PresetServerName).Visible = True
        End If
        ' The combo cell takes one of its own Items as its value, chosen by the stored preset used
        ' as an index. A preset of 1 therefore selects the second item.
        DataGridView1.Rows(PresetDHCP(SurfVersion)).Cells(2).Value = CType(DataGridView1.Rows(PresetDHCP(SurfVersion)).Cells(2), DataGridViewComboBoxCell).Items(Preset_Values(PresetDHCP(SurfVersion)))
        ' Matching ModifiedParameters to the preset and clearing ParametersToUpdate keeps this
        ' reload from counting as a user edit waiting to be sent.
        ModifiedParameters(PresetDHCP(SurfVersion)) = Preset_Values(PresetDHCP(SurfVersion))
        ParametersToUpdate(PresetDHCP(SurfVersion)) = False
        ' With DHCP on, the static address fields do not apply, so their rows are hidden; with it
        ' off, they are shown for editing.
        If Preset_Values(PresetDHCP(SurfVersion)) Then
            DataGridView1.Rows(PresetIPAddr(SurfVersion)).Visible = False
            DataGridView1.Rows(PresetSubnetMask(SurfVersion)).Visible = False
            DataGridView1.Rows(PresetGateway(SurfVersion)).Visible = False
        Else
            DataGridView1.Rows(PresetIPAddr(SurfVersion)).Visible = True
            DataGridView1.Rows(PresetSubnetMask(SurfVersion)).Visible = True
            DataGridView1.Rows(PresetGateway(SurfVersion)).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Quits the application. The background worker is started only for an open serial port. End
    ''' then terminates the process at once, without closing forms or waiting for the worker.
    ''' </summary>
    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem1.Click

        If Serial_Port.IsOpen Then
            BackgroundWorker1.RunWorkerAsync()
        End If
        ' UDP_Port may never have been created or may already be closed; any exception here is
        ' ignored so that exit always goes ahead.
        Try
            UDP_Port.Close()
        Catch ex As Exception
            ' Do nothing - just get out

        End Try

        End

    End Sub

    ''' <summary>
    ''' Cut works on the whole text of the active control, not on its selection: everything is
    ''' copied and then cleared.
    ''' </summary>
    Private Sub CutMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutMenuItem.Click

        ' The clipboard takes no empty text, so an empty control leaves it as it is.
        If ActiveControl.Text <> "" Then My.Computer.Clipboard.SetText(ActiveControl.Text)
        ActiveControl.Text = ""
    End Sub

    ''' <summary>
    ''' Copies the whole text of the active control, skipping empty text in the same way Cut does.
    ''' </summary>
    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyMenuItem.Click

        ' Reve possible le lancement du texte au clipboard en caractres
        If ActiveControl.Text <> "" Then My.Computer.Clipboard.SetText(ActiveControl.Text)
    End Sub

    ''' <summary>
    ''' Paste replaces the entire text of the active control with the clipboard text rather than
    ''' inserting it at the caret.
    ''' </summary>
    Private Sub PasteMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteMenuItem.Click

        ' Collez le texte du clipboard
        ActiveControl.Text = My.Computer.Clipboard.GetText
    End Sub

    ''' <summary>
    ''' The tab control is 25 pixels shorter while the status strip is shown (555 against 580), so
    ''' the strip does not cover the tabs.
    ''' </summary>
    Private Sub StatusBarToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBar.Click

        If StatusBar.Checked Then
            StatusStrip.Visible = True
            MainTabs.SetBounds(MainTabs.Left, MainTabs.Top, MainTabs.Width, 555)
        Else
            StatusStrip.Visible = False
            MainTabs.SetBounds(MainTabs.Left, MainTabs.Top, MainTabs.Width, 580)
        End If

    End Sub

    ''' <summary>
    ''' The date picker simply follows the menu item's check state.
    ''' </summary>
    Private Sub CalenderBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalenderToolStripMenuItem.Click

        If CalenderToolStripMenuItem.Checked Then
            DateTimePicker1.Visible = True
        Else
            DateTimePicker1.Visible = False

        End If

    End Sub

    Private Sub Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Options.Click


    End Sub

    ''' <summary>
    ''' The menu items here only switch the selected tab. Surf status and data collection both open
    ''' ControlTab.
    ''' </summary>
    Private Sub ShowCommunication_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowCommunication.Click

        MainTabs.SelectedTab = CommTab
    End Sub

    Private Sub ShowGenReadings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowGenReading.Click

        MainTabs.SelectedTab = ReadingsTab
    End Sub

    Private Sub ShowSurfStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowSurfStatus.Click

        MainTabs.SelectedTab = ControlTab
    End Sub
    Private Sub ShowDataCollection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDataCollection.Click

        MainTabs.SelectedTab = ControlTab
    End Sub

    Private Sub ShowParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowParameters.Click

        MainTabs.SelectedTab = ParamTab
    End Sub

    Private Sub ShowAboutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAbout.Click

        AboutSURFControl.Show()

    End Sub
    ''' <summary>
    ''' Rebuilds lstCOMPorts from a WMI query over every Plug and Play entity. The first matching
    ''' entry clears the list and becomes the shown text; later matches are appended. If nothing
    ''' matches, the list reads "No Ports Available".
    ''' </summary>
    Private Sub FindSurfDevice()
        ''''' This method detects the SURF USB device and lists its COM port. It also detects a
        ''''' modem connected directly to the serial port or on USB and displays the COM port.

        Dim objQuery As ObjectQuery
        Dim objSearch As ManagementObjectSearcher
        Dim objReturn As ManagementObject
        Dim DeviceName As String
        Dim COMportstr As String
        Dim COMport() As String
        Dim SurfUSBDetected As Boolean

        ' Win32_PNPEntity covers all devices, not only ports, so each entry is filtered by its
        ' Name and DeviceID below.
        objQuery = New ObjectQuery("SELECT * FROM Win32_PNPEntity")
        objSearch = New ManagementObjectSearcher(objQuery)
        SurfUSBDetected = False
        objReturn = New ManagementObject()
        ' Checks if U.S.B is selected
        For Each objReturn In objSearch.Get
            DeviceName = objReturn("Name").ToString
            COMportstr = objReturn("DeviceID").ToString
            ' Because And binds tighter than Or, an entry matches when its name has "(COM" and
            ' either USB is selected and the DeviceID carries one of the two vendor IDs, or RS232
            ' is selected, in which case any COM device qualifies.
            If DeviceName.Contains("(COM") And (((COMportstr.Contains("USB\VID_227C")) Or (COMportstr.Contains("USB\VID_0167B"))) And btnUSBCheck.Checked Or btnRS232Check.Checked) Then
                ' SURF device detected on FTDI U.S.B chip
                DeviceName = DeviceName.Substring((DeviceName.IndexOf("(") + 1), (DeviceName.IndexOf(")") - DeviceName.IndexOf("(") - 1))
                ' SurfUSBDetected also records that the list has already been refilled during this
                ' scan, so the clear happens only once.
                If Not SurfUSBDetected Then
                    lstCOMPorts.Items.Clear()
                    lstCOMPorts.Text = DeviceName
                    SurfUSBDetected = True
                End If
                lstCOMPorts.Items.Add(DeviceName)

            ElseIf (btnLineModemCheck.Checked Or btnGSMCheck.Checked) Then
                ' Checks if Line modem or GSMmodem is selected
                COMport = SerialPort.GetPortNames
                ' A non-zero Length counts as True, so an empty port array leaves the list
                ' untouched.
                If COMport.Length AndAlso Not SurfUSBDetected Then
                    lstCOMPorts.Items.Clear()
                    lstCOMPorts.Items.AddRange(COMport)
                    lstCOMPorts.Text = lstCOMPorts.Items(0)
                    SurfUSBDetected = True
                End If
            End If

        Next
        objSearch.Dispose()
        If Not SurfUSBDetected Then
            lstCOMPorts.Items.Clear()
            lstCOMPorts.Text = "No Ports Available"
        End If


    End Sub
    ''' <summary>
    ''' Both handlers below hide the controls that belong to other link types and then call
    ''' FindSurfDevice, so the port list always reflects the current choice.
    ''' </summary>
    Private Sub RS232_USB_Check_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUSBCheck.Click, btnRS232Check.Click
        ''''' Handles selection of the RS232 or USB communication type.
        ''''' If RS232 or USB is selected, only the serial port is visible and selectionable. 
        ''''' The corresponding serial port is listed and the Group box that holds all the communication
        ''''' elements is enabled.

        Label1.Visible = True
        lstCOMPorts.Enabled = True
        lstCOMPorts.Visible = True
        Label2.Visible = False
        txtPhoneNbre.Enabled = False
        txtPhoneNbre.Visible = False
        btnDeleteRecord.Enabled = False
        btnDeleteRecord.Visible = False
        btnAddRecord.Enabled = False
        btnAddRecord.Visible = False
        btnConnectToMany.Enabled = False
        btnConnectToMany.Visible = False
        Label8.Visible = False
        lstRemoteIP.Enabled = False
        lstRemoteIP.Visible = False
        Label3.Visible = False
        lstConnectedSurfs.Enabled = False
        lstConnectedSurfs.Visible = False
        FindSurfDevice()
        grpAddData.Enabled = True
        btnConnect.Enabled = True

    End Sub

    ''' <summary>
    ''' Same as the serial case, but the phone number box is shown. Connect is enabled only once the
    ''' number has at least three characters, the same rule PhoneNbre_TextChanged applies while
    ''' typing.
    ''' </summary>
    Private Sub Line_GSM_ModemCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineModemCheck.Click, btnGSMCheck.Click
        ''''' Handles selection of the telephone line modem or GSM modem communication types.
        ''''' If a modem is selected, only the serial port and phone number will be visible and
        ''''' selectionable. 
        ''''' The corresponding serial port is listed, phone number can be entered in the corresponding box ands 
        ''''' the Group box that holds all the communication elements is enabled.

        Label1.Visible = True
        lstCOMPorts.Enabled = True
        lstCOMPorts.Visible = True
        Label2.Visible = True
        txtPhoneNbre.Enabled = True
        txtPhoneNbre.Visible = True
        btnDeleteRecord.Enabled = False
        btnDeleteRecord.Visible = False
        btnAddRecord.Enabled = False
        btnAddRecord.Visible = False
        btnConnectToMany.Enabled = False
        btnConnectToMany.Visible = False
        Label8.Visible = False
        lstRemoteIP.Enabled = False
        lstRemoteIP.Visible = False
        Label3.Visible = False
        lstConnectedSurfs.Enabled = False
        lstConnectedSurfs.Visible = False
        FindSurfDevice()
        grpAddData.Enabled = True
        If Len(txtPhoneNbre.Text) < 3 Then
            btnConnect.Enabled = False
        Else
            btnConnect.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Shows the Ethernet controls and reloads the record list from EthernetRecordsFile. Each line
    ''' holds a name and an IP address or host name, separated by a tab.
    ''' </summary>
    Private Sub EthernetCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEthernetCheck.Click

        Label1.Visible = False
        lstCOMPorts.Enabled = False
        lstCOMPorts.Visible = False
        Label2.Visible = False
        txtPhoneNbre.Enabled = False
        txtPhoneNbre.Visible = False
        Label8.Visible = True
        lstRemoteIP.Enabled = True
        lstRemoteIP.Visible = True
        Label3.Visible = True
        lstConnectedSurfs.Enabled = True
        lstConnectedSurfs.Visible = True
        btnDeleteRecord.Enabled = True
        btnDeleteRecord.Visible = True
        btnAddRecord.Enabled = True
        btnAddRecord.Visible = True
        btnConnectToMany.Enabled = True
        btnConnectToMany.Visible = True

        If My.Computer.FileSystem.FileExists(EthernetRecordsFile) Then

            ' Field 0 is the name and field 1 the address. Record i goes to SURFNames(i),
            ' SURFIPs(i) and row i of lstRemoteIP, so the list's SelectedIndex can later index the
            ' arrays directly.
            Dim MyReader As FileIO.TextFieldParser = My.Computer.FileSystem.OpenTextFieldParser(EthernetRecordsFile)
            Dim DelimitTab() As String = {vbTab}
            Dim CurrentLine() As String
            MyReader.Delimiters = DelimitTab ' Separator is TAB
            ' NbreOfRecords restarts at zero on every reload, so a reread file replaces the arrays
            ' rather than appending to them.
            NbreOfRecords = 0
            lstRemoteIP.Items.Clear()
            While Not MyReader.EndOfData
                CurrentLine = MyReader.ReadFields()
                SURFNames(NbreOfRecords) = CurrentLine(0)
                SURFIPs(NbreOfRecords) = CurrentLine(1)
                lstRemoteIP.Items.Add(SURFNames(NbreOfRecords) & " " & SURFIPs(NbreOfRecords))
                NbreOfRecords += 1

            End While
            MyReader.Close()

        End If
        ' A non-zero count reads as True. With no records, Connect stays off because there is no
        ' address to reach.
        If lstRemoteIP.Items.Count Then
            lstRemoteIP.Text = lstRemoteIP.Items(0)
            btnConnect.Enabled = True
        Else
            lstRemoteIP.Text = "No Records"
            btnConnect.Enabled = False
        End If
        grpAddData.Enabled = True
    End Sub


    ''' <summary>
    ''' Three characters is the shortest number treated as enough to try a connection.
    ''' </summary>
    Private Sub PhoneNbre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPhoneNbre.TextChanged
        ''''' The Connect button is not enabled if no phone number has been inputed.
        If Len(txtPhoneNbre.Text) >= 3 Then
            btnConnect.Enabled = True
        Else
            btnConnect.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Rescans on every click, so a device plugged in after the link type was chosen still shows
    ''' up.
    ''' </summary>
    Private Sub lstCOMPorts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCOMPorts.Click
        ''''' Whenever the COM port list is clicked update the COMport List
        FindSurfDevice()
    End Sub

    ''' <summary>
    ''' Removes the selected record by shifting later entries down one place, then rewrites the
    ''' whole file. For example, with three records and row 1 deleted, record 2 moves into slot 1,
    ''' the count drops to 2, and the file is written with records 0 and 1.
    ''' </summary>
    Private Sub btnDeleteRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteRecord.Click
        ''''' Deletes the selected SURF from the list of SURFs
        Dim DeleteRecord As MsgBoxResult
        Dim CntIndex As Byte
        If NbreOfRecords Then
            DeleteRecord = MsgBox("Are you sure you want to delete '" & lstRemoteIP.Text & "' ?", MsgBoxStyle.YesNo, "Delete Record")
            If DeleteRecord = MsgBoxResult.Yes Then
                If lstRemoteIP.SelectedIndex <> NbreOfRecords Then
                    For CntIndex = lstRemoteIP.SelectedIndex To (NbreOfRecords - 1)
                        SURFNames(CntIndex) = SURFNames(CntIndex + 1)
                        SURFIPs(CntIndex) = SURFIPs(CntIndex + 1)

                    Next
                    lstRemoteIP.Items.Clear()
                    ' Writing empty text with append False truncates the file; each remaining
                    ' record is then appended as name, tab, address and a line feed.
                    My.Computer.FileSystem.WriteAllText(EthernetRecordsFile, "", False)
                    If NbreOfRecords > 0 Then
                        NbreOfRecords = NbreOfRecords - 1
                        ' When the last record has gone, Connect is disabled because there is
                        ' nothing left to connect to.
                        If NbreOfRecords Then

                            For CntIndex = 0 To (NbreOfRecords - 1)
                                lstRemoteIP.Items.Add(SURFNames(CntIndex) & "  " & SURFIPs(CntIndex))
                                My.Computer.FileSystem.WriteAllText(EthernetRecordsFile, SURFNames(CntIndex) & vbTab & SURFIPs(CntIndex) & vbLf, True)

                            Next

                        Else
                            btnConnect.Enabled = False

                        End If
                    End If


                End If
                If lstRemoteIP.Items.Count Then
                    lstRemoteIP.Text = lstRemoteIP.Items(0)
                Else
                    lstRemoteIP.Text = "No Records"
                End If

            End If
        Else
            ' Style 48 is the exclamation icon.
            MsgBox("No records to delete!", 48, "Delete Record")
        End If
    End Sub

    Private Sub btnAddRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRecord.Click
        AddRecordsForm.Show()
    End Sub

    ''' <summary>
    ''' The row in lstConnectedSurfs becomes ActiveUDPPort. ConnectedSurfIndices turns it back into
    ''' a record index so the right name can be shown.
    ''' </summary>
    Private Sub lstConnectedSurfs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstConnectedSurfs.SelectedIndexChanged
        ''''' Allow to switch between connected SURFs
        ActiveUDPPort = lstConnectedSurfs.SelectedIndex
        ' A SURF not yet marked in CommunicationEstablished leaves the controls disabled, so
        ' commands cannot be aimed at it. TabCount above 1 limits this to the full window layout.
        If Not CommunicationEstablished(ActiveUDPPort) And MainTabs.TabCount > 1 Then
            DisableAllButtons()
            StatusLabel.Text = "Attempting to connect to " & SURFNames(ConnectedSurfIndices(ActiveUDPPort))

        End If

        OtherSurfStatus.Text = ""

    End Sub


    ''' <summary>
    ''' The checks run in order, so if several boxes were checked, the last one tested wins.
    ''' ConnectionType then chooses between the serial path and the UDP path below.
    ''' </summary>
    Private Sub ConnectToSurf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        If btnRS232Check.Checked Then
            ConnectionType = RS232
        End If
        If btnUSBCheck.Checked Then
            ConnectionType = USB
        End If
        If btnLineModemCheck.Checked Then
            ConnectionType = LineModem
        End If
        If btnGSMCheck.Checked Then
            ConnectionType = GSMModem
        End If
        If btnEthernetCheck.Checked Then
            ConnectionType = Ethernet
        End If
        '''''
        '''''' Disconnect button enabled
        btnDisconnect.Enabled = True
        ' Setting Enabled to False and then True restarts Timer2, so its first tick comes a full
        ' interval after connecting.
        grpConnection.Enabled = False
        Timer2.Enabled = False
        Timer2.Interval = 500
        Timer2.Enabled = True

        If ConnectionType <> Ethernet Then
            '''''''' serial IO communication
            If lstCOMPorts.Items.Count = 1 Then
                lstCOMPorts.SelectedItem = lstCOMPorts.Items(0)
            End If
            If lstCOMPorts.SelectedItem <> "" Then
                lstCOMPorts.Enabled = False
                Serial_Port.PortName = lstCOMPorts.SelectedItem
                If Not Serial_Port.IsOpen Then
                    Try
                        ' If Open fails, the worker is started and an error is shown, but the
                        ' timers set up below are still enabled.
                        Serial_Port.Open()
                    Catch ex As Exception
                        BackgroundWorker1.RunWorkerAsync()
                        StatusLabel.Text = "Error Opening Port. "
                    End Try

                End If
                If ConnectionType = USB Or ConnectionType = RS232 Then
                    Timer1.Enabled = True
                    ' For a direct USB or RS232 link, the DataReceived event is raised once three
                    ' bytes are buffered. CommunicationEstablished(0) stays False until a reply
                    ' marks the device as found.
                    ExpectedMessageLength = ExpectedResponseLength
                    Serial_Port.ReceivedBytesThreshold = 3
                    ' A port that failed to open keeps its error shown; the ticks try it again.
                    If Serial_Port.IsOpen Then StatusLabel.Text = "Listening On " & lstCOMPorts.SelectedItem & " for device response..."
                    WaitingForSerialDetection = False
                    CommunicationEstablished(0) = False
                ElseIf ConnectionType = LineModem Or ConnectionType = GSMModem Then
                    Timer1.Enabled = False

                    ' Modems reply with short text, so every single byte raises DataReceived.
                    Serial_Port.ReceivedBytesThreshold = 1
                    txtPhoneNbre.Enabled = False
                    Timer2.Enabled = False
                    ' For modems, Timer2 is restarted with the interval 50 instead of
                    ' 500 ms. ByteIndex and NbreOfInitBytes are set for the init string chosen
                    ' below: the line-modem string, or the GSM string at GSMInitStringIndex.
                    Timer2.Interval = 50
                    Timer2.Enabled = True
                    ' The modem state machine starts at StartModemInitialization with ByteIndex 0,
                    ' and NbreOfInitBytes tells it how many characters of the chosen init string
                    ' to send.
                    ModemCommStatus = StartModemInitialization
                    ByteIndex = 0
                    If ConnectionType = LineModem Then
                        ' Initialise the modem
                        NbreOfInitBytes = Len(LineModemInitialisingString)
                    Else
                        NbreOfInitBytes = Len(arrayOfGSMInitString(GSMInitStringIndex))
                    End If
                    If Serial_Port.IsOpen Then StatusLabel.Text = "Initializing Modem..."
                End If
                btnConnect.Enabled = False
            Else
                StatusLabel.Text = "Please select a COM port!"
            End If

        Else ''''''' UDP Communication
            ' Marks the chosen record in SurfsToConnect, the same flag array the connect-to-many
            ' dialog uses.
            SurfsToConnect(lstRemoteIP.SelectedIndex) = True

            ' Tries local ports upward from LocalPortNumber until one binds. ExclusiveAddressUse
            ' makes a port already held by another window fail. Starting from 31301 with two
            ' failures, the loop binds 31303 if that is free; a failure at 31303 shows the error
            ' and ends the program.
            While (True)
                Try
                    Dim ClientEndPoint As New IPEndPoint(IPAddress.Any, LocalPortNumber)
                    UDP_Port = New UdpClient() With {.ExclusiveAddressUse = True} : UDP_Port.Client.Bind(ClientEndPoint)
                Catch ex As Exception

                    If LocalPortNumber < 31303 Then
                        LocalPortNumber += 1
                        Continue While
                    End If
                    Dim NoPortAvailable As MsgBoxResult
                    NoPortAvailable = MsgBox("Cannot open more than 10 Surf Control windows simultaneously", MsgBoxStyle.Critical, "Error")

                    End
                End Try
                Exit While
            End While

            ' Both socket buffers are raised to 64 KiB.
            UDP_Port.Client.SendBufferSize = 65536
            UDP_Port.Client.ReceiveBufferSize = 65536
            Try
                ' The stored address is tried as a literal IP first; if parsing throws, it is
                ' resolved as a host name instead. Either way the remote port is 30303.
                RemoteEndpoint = New IPEndPoint(IPAddress.Parse(SURFIPs(lstRemoteIP.SelectedIndex)), 30303)

            Catch ex As Exception
                Dim ipHost As IPHostEntry
                Try
                    ipHost = Dns.GetHostEntry(SURFIPs(lstRemoteIP.SelectedIndex))
                Catch NotResolved As Exception
                    ' A name that cannot be resolved: the bound port is dropped as Disconnect
                    ' does, and the status says why.
                    Disconnect_Click(sender, e)
                    StatusLabel.Text = NotResolved.Message
                    Exit Sub
                End Try
                ' Use the first IP address in the array
                RemoteEndpoint = New IPEndPoint(ipHost.AddressList(0), 30303)

            End Try
            ' Starts the asynchronous receive loop; ReceiveCallback handles each incoming
            ' datagram.
            UDP_Port.BeginReceive(New AsyncCallback(AddressOf ReceiveCallback), Nothing)
            ' A single connection always occupies slot 0 of ConnectedSurfIndices.
            ConnectedSurfIndices(0) = lstRemoteIP.SelectedIndex
            lstConnectedSurfs.Text = SURFNames(ConnectedSurfIndices(0))
            StatusLabel.Text = "Connecting to " & SURFNames(ConnectedSurfIndices(0)) & "..."
            WaitingForSerialDetection = False
            Timer1.Enabled = True
            btnAddRecord.Enabled = False
            btnDeleteRecord.Enabled = False
            btnConnect.Enabled = False
            btnConnectToMany.Enabled = False
        End If
        ' Both paths leave one connected SURF as the active one, at slot 0.
        ActiveUDPPort = 0
        NbreOfConnectedSurf = 1

    End Sub

    ''' <summary>
    ''' Shows the selection dialog modally. If it was not canceled, the flagged records are packed
    ''' into lstConnectedSurfs and ConnectedSurfIndices, then one UDP client is bound for all of
    ''' them.
    ''' </summary>
    Private Sub btnConnectToMany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectToMany.Click
        ''''' Allows to connect to more than one SURF simultaneously. Only usable with UDP connection
        ConnectToMany.ShowDialog()
        If Not ConnectionCanceled Then
            ConnectionType = Ethernet
            lstConnectedSurfs.Items.Clear()
            Dim ConnectionIndex As Byte = 0
            Dim CntIndex As Byte
            ' Only flagged records are copied, keeping their order. If records 0, 2 and 3 are
            ' flagged, list rows 0, 1 and 2 map to records 0, 2 and 3, and NbreOfConnectedSurf
            ' becomes 3.
            For CntIndex = 0 To (NbreOfRecords - 1)
                If SurfsToConnect(CntIndex) Then
                    lstConnectedSurfs.Items.Add(SURFNames(CntIndex))
                    ConnectedSurfIndices(ConnectionIndex) = CntIndex
                    ConnectionIndex += 1
                End If
            Next
            NbreOfConnectedSurf = ConnectionIndex
            ' With nothing selected, the method does nothing more and the connection controls stay
            ' as they were.
            If NbreOfConnectedSurf Then
                ActiveUDPPort = 0
                lstConnectedSurfs.Text = SURFNames(ConnectedSurfIndices(0))
                ' The same port search as a single connection: local ports up to 31303 are tried,
                ' and the program ends when none can be bound.
                While (True)
                    Try
                        Dim ClientEndPoint As New IPEndPoint(IPAddress.Any, LocalPortNumber)
                        UDP_Port = New UdpClient() With {.ExclusiveAddressUse = True} : UDP_Port.Client.Bind(ClientEndPoint)
                    Catch ex As Exception

                        If LocalPortNumber < 31303 Then
                            LocalPortNumber += 1
                            Continue While
                        End If
                        Dim NoPortAvailable As MsgBoxResult
                        NoPortAvailable = MsgBox("Cannot open more than 10 Surf Control windows simultaneously", MsgBoxStyle.Critical, "Error")

                        End
                    End Try
                    Exit While
                End While
                UDP_Port.Client.SendBufferSize = 65536
                UDP_Port.Client.ReceiveBufferSize = 65536
                UDP_Port.BeginReceive(New AsyncCallback(AddressOf ReceiveCallback), Nothing)
                StatusLabel.Text = "Connecting to selected SURFs..."
                Timer1.Enabled = True
                Timer2.Enabled = False
                Timer2.Interval = 500
                Timer2.Enabled = True
                WaitingForSerialDetection = False
                btnAddRecord.Enabled = False
                btnDeleteRecord.Enabled = False
                btnConnect.Enabled = False
                btnConnectToMany.Enabled = False
                btnDisconnect.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resets the exchange flags and stops all three timers before tearing down the link, so no
    ''' tick runs against a closed port. The serial and UDP cases then restore their own controls.
    ''' </summary>
    Private Sub Disconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click
        ''''' Disconnects from SURF(s)

        grpConnection.Enabled = True
        DisableAllButtons()
        frameComplete = True
        RequestToSend = False
        requestingFaults = False
        CommunicationEstablished(0) = False
        WaitingForSerialDetection = False
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer3.Enabled = False
        RetryCnt = 0
        If ConnectionType <> Ethernet Then ''''' For non UDP type of connection
            lstCOMPorts.Enabled = True
            btnConnect.Enabled = True
            btnDisconnect.Enabled = False
            If ConnectionType = LineModem Or ConnectionType = GSMModem Then ''''' Modem type of connection
                txtPhoneNbre.Enabled = True
            End If
            ConnectionType = NoConnection
            StatusLabel.Text = "SURF Disconnected"

            ' Starting the worker only when it is idle avoids calling RunWorkerAsync on a busy
            ' BackgroundWorker, which throws.
            If Serial_Port.IsOpen And Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.RunWorkerAsync()
            End If


        Else
            btnAddRecord.Enabled = True
            btnDeleteRecord.Enabled = True
            btnConnect.Enabled = True
            btnConnectToMany.Enabled = True
            btnDisconnect.Enabled = False
            ConnectionType = NoConnection
            Dim CntIndex As Integer

            ' Clears the timeout, waiting and established state for every connected slot before
            ' the count is reset to zero.
            For CntIndex = 0 To (NbreOfConnectedSurf - 1)
                RequestTimeOut(CntIndex) = 0
                WaitingForReply(CntIndex) = False
                CommunicationEstablished(CntIndex) = False
            Next
            NbreOfConnectedSurf = 0
            ' Closing the shared client ends the link for every connected SURF at once.
            UDP_Port.Close()
            StatusLabel.Text = "SURF Disconnected"

        End If

    End Sub

    ''' <summary>
    ''' Nothing is sent if the recorded mode already matches. OperatingMode is set before the frame
    ''' goes out, and the buttons stay off until the exchange re-enables them.
    ''' </summary>
    Private Sub MainsOnlyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMainsOnly.Click
        ''''' Handles the Mains Only button
        If OperatingMode <> MainsOnlyMode Then
            OperatingMode = MainsOnlyMode
            DisableAllButtons()
            ' The four bytes are only staged here. RequestToSend is raised last so that the frame
            ' is complete before it is marked ready.
            ByteToSend(0) = 38
            ByteToSend(1) = 4
            ByteToSend(2) = 19
            ByteToSend(3) = 26
            RequestToSend = True
        End If

    End Sub
    ''' <summary>
    ''' Same pattern as Mains Only: skipped when already in Auto; otherwise the mode is recorded,
    ''' the buttons are disabled and the frame is staged.
    ''' </summary>
    Private Sub AutoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        ''''' Handles the Auto button
        If OperatingMode <> AutoMode Then
            OperatingMode = AutoMode
            DisableAllButtons()
            ByteToSend(0) = 37
            ByteToSend(1) = 4
            ByteToSend(2) = 227
            ByteToSend(3) = 26
            RequestToSend = True
        End If


    End Sub


    ''' <summary>
    ''' Same pattern for Manual mode, with its own four-byte frame.
    ''' </summary>
    Private Sub ManualButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnManual.Click
        ''''' Handles the Manual button
        If OperatingMode <> ManualMode Then
            OperatingMode = ManualMode
            DisableAllButtons()
            ByteToSend(0) = 36
            ByteToSend(1) = 4
            ByteToSend(2) = 115
            ByteToSend(3) = 27
            RequestToSend = True
        End If


    End Sub

    ''' <summary>
    ''' Unlike the mode buttons, Off and Test are not checked against OperatingMode and are staged
    ''' on every click.
    ''' </summary>
    Private Sub OffButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOff.Click
        ''''' Handles the Turn SURF Off button
        DisableAllButtons()
        ByteToSend(0) = ChangeModeFC
        ByteToSend(1) = 4
        ByteToSend(2) = 67
        ByteToSend(3) = 25
        RequestToSend = True


    End Sub

    ''' <summary>
    ''' Uses the TestModuleFC code in the first byte and otherwise follows the Off pattern.
    ''' </summary>
    Private Sub TestModule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestModule.Click
        ''''' Handles the Test Module button
        DisableAllButtons()
        ByteToSend(0) = TestModuleFC
        ByteToSend(1) = 4
        ByteToSend(2) = 35
        ByteToSend(3) = 24
        RequestToSend = True


    End Sub
    ''' <summary>
    ''' The frame depends on the model. The AMF request carries the current NbreOfFaults, then
    ''' resets it and sets requestingFaults. The VI request is a fixed four-byte frame.
    ''' </summary>
    Private Sub ViewFaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewFault.Click
        ''''' Handles the View Faults button
        DisableAllButtons()
        ByteToSend(0) = ViewErrorFC
        If SurfVersion = SurfVersionCode.SurfAMF Then ''' Original SURF
            ByteToSend(1) = 5
            ' The count is placed in the frame before being zeroed, so the request carries the
            ' value from before the reset.
            ByteToSend(2) = NbreOfFaults
            NbreOfFaults = 0
            requestingFaults = True
        ElseIf SurfVersion = SurfVersionCode.SurfVI Then
            ByteToSend(1) = 4
            ByteToSend(2) = 131
            ByteToSend(3) = 27
        End If
        RequestToSend = True

    End Sub



    ''' <summary>
    ''' Show is not modal, so this handler returns at once and Timer1 stays stopped while the
    ''' options form is open.
    ''' </summary>
    Private Sub btnSamplingOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSamplingOptions.Click, OptionToolStrip.Click

        Timer1.Enabled = False ' to block scan timer if SURF is not connected
        SamplingOptions.Show()

    End Sub

#End Region

End Class
