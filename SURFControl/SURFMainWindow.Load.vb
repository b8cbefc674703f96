' Prepares the main window the first time it loads. It resets the modem, serial link, timer,
' warm-up and login state to starting values, opens the Communication tab and builds the data grid
' columns. It then reads the saved remote units from a tab-separated file into lstRemoteIP and
' enables btnConnect only when at least one entry exists. Finally it fills the lookup arrays in
' place: display letters, reading names, generator and utility status texts, error descriptions,
' I/O labels and the two 256-entry CRC byte tables. Each array index used here must fit within the
' bounds those arrays were declared with.
Imports SURFControl.GeneralConst
Imports System.IO.Ports
Imports SurfEth.Surf_SystemConstants
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports Microsoft.Win32

Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    Private Sub SURFMainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' ij is reused by both loops below: 0 to 99 for the per-slot serial flags and 0 to 26 for
        ' the sampling flags.
        Dim ij As Integer

        'GSM Modem Initialisation
        arrayOfGSMInitString(0) = GSMModemInitialisingString3
        ' Slot 0 was just given string 3, so reading the array from index 0 gives string 3, then
        ' 1, then 2 rather than numeric order. If the order of these three lines changes, the
        ' order of the sequence changes with it.
        arrayOfGSMInitString(1) = GSMModemInitialisingString1
        arrayOfGSMInitString(2) = GSMModemInitialisingString2
        ' Starting at 0 makes the first string taken from arrayOfGSMInitString the one in slot 0,
        ' which is GSMModemInitialisingString3.
        GSMInitStringIndex = 0

        'Communication
        OtherSurfByteToSend(0) = NormalDataFC
        ' Slot 0 comes from the named constant NormalDataFC, while slots 1 to 3 are fixed
        ' literals. Together they make a four-byte sequence that is set once here at load.
        OtherSurfByteToSend(1) = &H4
        OtherSurfByteToSend(2) = &HD3
        OtherSurfByteToSend(3) = &H9

        'Voltages
        G_V_Scrolling = False
        ' Neither the generator (G) nor the utility (U) voltage display starts out scrolling.
        U_V_Scrolling = False
        ' Both sides start with the same pointer value of 6 and a selection of 0, so the G and U
        ' voltage displays begin in identical states.
        GVoltage_Pointer = 6
        UVoltage_Pointer = 6
        GVoltageSelection = 0
        UVoltageSelection = 0

        'Timer2 collective control
        Timer2_Counter_1 = 0
        ' Both Timer2 counters start from zero together, so any count kept in them begins when the
        ' form loads.
        Timer2_Counter_2 = 0

        'Boot Command Control
        warming_cnt = 0
        ' The warm-up counter and its in-progress flag are reset as a pair. A zero count with the
        ' flag false means no warm-up is running.
        WarmingInProgress = False

        'Login dialog
        PasswordType = 4
        ' PasswordType starts at 4 and LoginSuccess at False, so the form always opens in a
        ' logged-out state.
        LoginSuccess = False

        'Serial Com Port Control
        For ij = 0 To 99
            ' There are 100 serial slots, indexed 0 to 99. Each one starts not waiting for a
            ' reply, not established, and with a zero timeout, so the three arrays must each have
            ' an upper bound of at least 99 or this loop throws IndexOutOfRangeException.
            WaitingForReply(ij) = False
            CommunicationEstablished(ij) = False
            RequestTimeOut(ij) = 0 'counting seconds
        Next

        'Specific Surf/DIMEO0 requests
        requestingFaults = False
        ' No fault request, no pending send and no failed update are carried into the new session.
        RequestToSend = False
        UpdatingFailed = False

        'Auto detection of modem control signals
        WaitingForSerialDetection = False
        ModemCommStatus = ModemIdle 'serial communication (working or not?)

        'Serial communication protocol
        ConnectionType = NoConnection

        'Start with the Communication Tab raised

        MainTabs.SelectedTab = CommTab

        'Set the Column Header info at runtime
        PopulateDataGrid()

        'Initialize trending variables
        FName(0) = "SURFSample1" & ".xls"
        ' FName(0) becomes "SURFSample1.xls" by concatenation, and the sampling rate starts at 10.
        Sampling_Rate = 10

        ' This covers 27 flags, indexes 0 to 26, which is the same range filled in ReadingNames
        ' below, so every reading is selected for sampling by default.
        For ij = 0 To 26
            ReadingsToSample(ij) = True
        Next

        '''''''''''''Ethernet setting to remote SURF: IP addresses'''''''''''''''''''''''
        If My.Computer.FileSystem.FileExists(EthernetRecordsFile) Then
            ' Only the tab separates fields, so a unit name may contain spaces without being
            ' split.
            Dim delimit() As String = New String() {vbTab}
            Dim FieldsIP() As String
            ' The parser is opened only after FileExists returns True. If the file is absent, this
            ' whole block is skipped and neither the list nor NbreOfRecords is touched here.
            Dim IPAdd As TextFieldParser = My.Computer.FileSystem.OpenTextFieldParser(EthernetRecordsFile)

            IPAdd.Delimiters = delimit

            ' The record count is reset only inside this branch. When the file is missing,
            ' NbreOfRecords keeps whatever value it already had.
            NbreOfRecords = 0

            'Ethernet setting 
            lstRemoteIP.Items.Clear()

            ' This behaves like a While Not EndOfData loop: each pass reads one line, and the loop
            ' leaves at end of data. An empty file therefore yields zero records and an empty
            ' list.
            Do
                If Not IPAdd.EndOfData Then
                    ' Each line must hold at least two tab-separated fields. With only one field,
                    ' FieldsIP(1) throws IndexOutOfRangeException, and any fields after the second
                    ' are ignored.
                    FieldsIP = IPAdd.ReadFields()
                    ' SURFNames and SURFIPs are parallel arrays that share the index
                    ' NbreOfRecords, so the file may contain no more records than those arrays can
                    ' hold.
                    SURFNames(NbreOfRecords) = FieldsIP(0)
                    SURFIPs(NbreOfRecords) = FieldsIP(1)
                    ' The list entry joins the name and the IP with a single space. For example, a
                    ' line with the fields Alpha and Beta appears as "Alpha Beta".
                    lstRemoteIP.Items.Add(SURFNames(NbreOfRecords) + " " + SURFIPs(NbreOfRecords))
                    ' After the loop, NbreOfRecords equals the number of lines read, which is also
                    ' the number of items added to lstRemoteIP.
                    NbreOfRecords += 1
                Else
                    Exit Do
                End If
            Loop
            ' The parser is closed once the loop ends, whether it read any records or none.
            IPAdd.Close()
        End If

        'Provide 1st record & Set connection to OFF
        If lstRemoteIP.Items.Count <> 0 Then
            ' The combo text is set to the first list entry, the combined name-and-IP string, so
            ' the first record in the file is the one shown.
            lstRemoteIP.Text = lstRemoteIP.Items(0) 'The 1st record in the file
            btnConnect.Enabled = True
        Else
            ' With no entries, the placeholder text is shown and btnConnect is disabled, so a
            ' connection cannot be started without a record. When the file is missing, the list
            ' was never cleared, so this check sees whatever items the list already held.
            lstRemoteIP.Text = "No Records"
            btnConnect.Enabled = False
        End If

        'Disable all the Menu Command Buttons at boot time
        DisableAllButtons()

        ''''' Constructing the Letters array for SURF Display Append data
        'Initialising the Letters(x) array
        Letters(0) = " "
        ' Letters maps a code number to one display character. Index 0 is a space, and 1 to 26
        ' follow the alphabet, so code 1 gives "A" and code 26 gives "Z".
        Letters(1) = "A"
        ' Codes 2, 4 and 15 are stored in lower case ("b", "d", "o") while the rest are upper
        ' case. The exact characters stored here are what a lookup returns.
        Letters(2) = "b"
        Letters(3) = "C"
        Letters(4) = "d"
        Letters(5) = "E"
        Letters(6) = "F"
        Letters(7) = "G"
        Letters(8) = "H"
        Letters(9) = "I"
        Letters(10) = "J"
        Letters(11) = "K"
        Letters(12) = "L"
        Letters(13) = "M"
        Letters(14) = "N"
        Letters(15) = "o"
        Letters(16) = "P"
        Letters(17) = "Q"
        Letters(18) = "R"
        Letters(19) = "S"
        Letters(20) = "T"
        Letters(21) = "U"
        Letters(22) = "V"
        Letters(23) = "W"
        Letters(24) = "X"
        Letters(25) = "Y"
        Letters(26) = "Z"
        ' The symbol codes are sparse: 29, 31 and 47 to 49 are set, while 27, 28, 30 and 32 to 46
        ' are never assigned here. A lookup at an unset index gets whatever the array already held
        ' there.
        Letters(29) = "-"
        Letters(31) = "/"
        Letters(47) = "_"
        Letters(48) = "\"
        Letters(49) = "."

        ' The six voltages of each side use the same RN, SN, TN, RS, ST, TR order. They sit at 0
        ' to 5 and at 20 to 25.
        ReadingNames(0) = "G-V-RN"
        ' ReadingNames runs from 0 to 26, which is the same range as the ReadingsToSample loop
        ' above. Its position in this table is the only link a reading has to its name.
        ReadingNames(1) = "G-V-SN"
        ReadingNames(2) = "G-V-TN"
        ReadingNames(3) = "G-V-RS"
        ReadingNames(4) = "G-V-ST"
        ReadingNames(5) = "G-V-TR"
        ReadingNames(6) = "KWHr"
        ' The generator frequency sits at 7, away from its voltages at 0 to 5, while the utility
        ' frequency sits at 26, directly after its voltages at 20 to 25. The two sides therefore
        ' do not share the same offsets beyond the voltages.
        ReadingNames(7) = "G-Freq"
        ReadingNames(8) = "I-R"
        ReadingNames(9) = "I-S"
        ReadingNames(10) = "I-T"
        ReadingNames(11) = "KW"
        ReadingNames(12) = "V-DC"
        ReadingNames(13) = "RPM"
        ReadingNames(14) = "FUEL LVL"
        ReadingNames(15) = "PSI"
        ReadingNames(16) = "HrMeter"
        ReadingNames(17) = "FUEL RATE"
        ReadingNames(18) = "Deg.C"
        ReadingNames(19) = "OilHr"
        ReadingNames(20) = "U-V-RN"
        ReadingNames(21) = "U-V-SN"
        ReadingNames(22) = "U-V-TN"
        ReadingNames(23) = "U-V-RS"
        ReadingNames(24) = "U-V-ST"
        ReadingNames(25) = "U-V-TR"
        ReadingNames(26) = "U-Freq"


        'Initialising Surf Monitoring messages  Generator_Status(1, x)= 
        Generator_Status(1, 1) = "Engine Fault"                 '"ENGINE CONTROLLER FAULT"
        ' Row 1 of Generator_Status is filled from index 1 to 17. Index 0 of this row is never set
        ' here.
        Generator_Status(1, 2) = "Engine Ready"                 '"ENGINE CONTROLLER READY"
        Generator_Status(1, 3) = "Engine Counting Response Delay"           'cranking break
        Generator_Status(1, 4) = "Generator Preheating"
        Generator_Status(1, 5) = "Generator Cranking"
        Generator_Status(1, 6) = "Engine Running"
        Generator_Status(1, 7) = "Engine Warming Up"                    'BOOTING
        Generator_Status(1, 8) = "Engine Feeding load"
        Generator_Status(1, 9) = "Engine Shutting Load"
        Generator_Status(1, 10) = "Engine Cooling"
        Generator_Status(1, 11) = "Shutting Engine"
        Generator_Status(1, 12) = "Engine Not Ready"                 'NON OPERATIONAL
        Generator_Status(1, 13) = "Engine Standby"                      'Enabled
        Generator_Status(1, 14) = "Engine Running with Voltage Error"
        Generator_Status(1, 15) = "Engine Running with Frequency Error"
        Generator_Status(1, 16) = "Engine Running with Sequence Error"        'Abnormal genset operation
        Generator_Status(1, 17) = "Engine Counting Transfer Dead Time"

        'Initialising Surf Monitoring messages  Generator_Status(0,x)=
        Generator_Status(0, 0) = "Engine Standby"                       'missed2Ready=0X80
        ' Row 0 uses its own numbering, so the same text can appear at different indexes in the
        ' two rows. For example, "Engine Ready" is at (0,1) but at (1,2), so an index from one row
        ' must not be used to look up the other.
        Generator_Status(0, 1) = "Engine Ready"                 'ready
        Generator_Status(0, 2) = "Fault on Engine"              'engineFault
        Generator_Status(0, 3) = "Engine Cranking"              ' like ENGINE INITIATING" 'cranking
        Generator_Status(0, 4) = "Engine Running"               'operational
        Generator_Status(0, 5) = "Engine Feeding load"          'feedLoad 
        Generator_Status(0, 6) = "Engine Not Ready"             'non functional
        ' Index 7 of row 0 is skipped between 6 and 8, and "Engine Failed to Start" here matches
        ' ErrorCodeDescription(2) "Start Failure" by meaning rather than by index.
        Generator_Status(0, 8) = "Engine Failed to Start"       'failToStart 
        ' From here up to 20, each fault sits at the same index as in
        ' ErrorCodeDescription (9 over frequency, 13 overvoltage, 17 emergency stop). Keep the two
        ' tables in step.
        Generator_Status(0, 9) = "OFreq Error on Engine"        'OFreqError
        Generator_Status(0, 10) = "UFreq Error on Engine"       'UFreqError
        Generator_Status(0, 11) = "HOT Error on Engine"       'HOTEngineError
        Generator_Status(0, 12) = "SpreFault Error on Engine" 'SpareFaultError  
        Generator_Status(0, 13) = "OVLT Error on Engine"        'OvoltError
        Generator_Status(0, 14) = "UVLT Error on Engine"        'UlowError
        Generator_Status(0, 15) = "OLD Error on Engine"        'OLoadError
        Generator_Status(0, 16) = "BatHi Error on Engine"       'OBatError
        Generator_Status(0, 17) = "EStop Error on Engine"       'emerStopError
        Generator_Status(0, 18) = "BatLo Error on Engine"      'underVoltError
        Generator_Status(0, 19) = "Phase Failure on Engine"    'phaseFaultError
        Generator_Status(0, 20) = "Sequence Failure on Engine"     'sequenceFaultError
        ' Indexes 21 to 26, 29 and 30 of row 0 are left unset, so those codes have no text in this
        ' table.
        Generator_Status(0, 27) = "Engine Counting Response delay" 'cranking break
        Generator_Status(0, 28) = "Engine Preheating"          'preheating
        Generator_Status(0, 31) = "Engine Warming Up"               ' ENGINE INITIATING" 'booting
        Generator_Status(0, 32) = "Engine Counting Xfer dead time"    'predelestart
        Generator_Status(0, 33) = "Shutting Load in"         'preflestop
        Generator_Status(0, 34) = "Engine Cooling"         'postrunning
        Generator_Status(0, 35) = "Shutting Engine"                  'stopping
        Generator_Status(0, 36) = "Running with voltage Error"        'Over voltError
        Generator_Status(0, 37) = "Running with Freq Error"      ' overshootabnormalError
        Generator_Status(0, 38) = "Running with Sequence Error"      'last run
        ' Entries 39 to 44 repeat ErrorCodeDescription 3 to 8 in the same order, offset by 36. For
        ' example, error 3 "Low Oil Pressure" corresponds to (0,39), and error 8 "CAN Fault"
        ' corresponds to (0,44).
        Generator_Status(0, 39) = "Low Oil Pressure"     ' lowOilPressure
        Generator_Status(0, 40) = "High engine temperature"    'highEngine Temp
        Generator_Status(0, 41) = "Low Fuel Level"       'lowFuelLvl
        Generator_Status(0, 42) = "Low Coolant"        'lowCoolant
        Generator_Status(0, 43) = "Low Dynamo Volt."    'lowDynVoltage
        Generator_Status(0, 44) = "CAN Fault"          'canFault

        'Initialising Surf Monitoring messages  Utility_Status(x)=
        Utility_Status(2) = "Utility Absent"
        ' The same texts appear under two index ranges: 2 to 5 and 21 to
        ' 25. Both ranges stay populated, so a wording change belongs in both. The
        ' dead-time text is likewise at 9 and at 30.
        Utility_Status(3) = "Utility Voltage Error"
        ' Utility_Status indexes 0, 1, 6, 10 to 20, 27 and 28 are never set. Slot 7 holds the
        ' warming text and slot 8 holds the feeding text.
        Utility_Status(4) = "Utility Frequency Error"
        Utility_Status(5) = "Utility Sequence Error"
        Utility_Status(7) = "Utility Warming Up"           'dévaporation
        Utility_Status(8) = "Utility Feeding Load"
        Utility_Status(9) = "Utility Counting Transfer Dead Time"
        ' The upper range does not mirror the lower one exactly: slot 22 reads "Utility running on
        ' Load" where slot 8 reads "Utility Feeding Load". Keeping the duplicated texts in step
        ' applies only to the pairs that are actually repeated.
        Utility_Status(21) = "Utility Absent"                 'ULabsent
        Utility_Status(22) = "Utility running on Load"          'Usupply
        Utility_Status(23) = "Utility Voltage Error"        'ULvfl
        Utility_Status(24) = "Utility Frequency Error"           'ULffl
        Utility_Status(25) = "Utility Sequence Error"           'ULsfl 
        ' "Utility Ready" exists only in the upper range, at 26. It has no counterpart between 2
        ' and 9.
        Utility_Status(26) = "Utility Ready"                  'ULok
        Utility_Status(29) = "Utility Counting Restoration delay"   'mesbascule
        Utility_Status(30) = "Utility Counting Transfer Dead Time"    'mesmontée  

        ' Codes 0 and 1 carry no description text. Real fault descriptions start at code 2.
        ErrorCodeDescription(0) = ""
        ErrorCodeDescription(1) = ""
        ' Codes 2 to 8 do not share indexes with Generator_Status row 0. The index pairing with
        ' that table begins only at 9.
        ErrorCodeDescription(2) = "Start Failure"                '"Failed to Start" 'in READY mode
        ErrorCodeDescription(3) = "Low Oil Pressure"
        ErrorCodeDescription(4) = "High Engine Temperature"
        ErrorCodeDescription(5) = "Low Fuel Level"
        ErrorCodeDescription(6) = "Coolant Low"
        ErrorCodeDescription(7) = "Low Dynamo Voltage"
        ErrorCodeDescription(8) = "CAN Fault"
        ErrorCodeDescription(9) = "Over Frequency"
        ErrorCodeDescription(10) = "Under Frequency"
        ErrorCodeDescription(11) = "High Oil Temperature"
        ErrorCodeDescription(12) = "Spare Fault"
        ErrorCodeDescription(13) = "Overvoltage"
        ErrorCodeDescription(14) = "Undervoltage"
        ErrorCodeDescription(15) = "Overload"
        ErrorCodeDescription(16) = "High Battery Voltage"
        ErrorCodeDescription(17) = "Emergency Stop"
        ErrorCodeDescription(18) = "Low Battery Voltage"
        ErrorCodeDescription(19) = "Phase Failure"
        ErrorCodeDescription(20) = "Sequence Failure"


        'Initialisation of IO labels
        OutputLabels(0) = "N/A"
        ' OutputLabels has 14 entries, 0 to 13, and slot 0 is "N/A". Code 12 gives "STF" and code
        ' 13 gives "AUT".
        OutputLabels(1) = "PRE"
        OutputLabels(2) = "STA"
        OutputLabels(3) = "EVA"
        OutputLabels(4) = "C-U"
        OutputLabels(5) = "C-G"
        OutputLabels(6) = "ALA"
        OutputLabels(7) = "CUT"
        OutputLabels(8) = "PRA"
        OutputLabels(9) = "CG2"
        OutputLabels(10) = "DLD"
        OutputLabels(11) = "OLD"
        OutputLabels(12) = "STF"
        OutputLabels(13) = "AUT"

        InputLabels(0) = "N/A"
        ' InputLabels has seven entries, 0 to 6, and like OutputLabels it reserves slot 0 for
        ' "N/A".
        InputLabels(1) = "OPS"
        InputLabels(2) = "ETS"
        InputLabels(3) = "OTS"
        InputLabels(4) = "LFO"
        InputLabels(5) = "LFC"
        InputLabels(6) = "LMP"

        ' RCLabels is a two-way choice: 0 gives "GRD" and 1 gives "SUP".
        RCLabels(0) = "GRD"
        RCLabels(1) = "SUP"

        ' LCLLabels is also two-way: 0 gives "Nc" and 1 gives "No".
        LCLLabels(0) = "Nc"
        LCLLabels(1) = "No"



        'Builds a table of values to find crc, the high and low bytes must be done separately, so set up two arrays

        CRCHiSet(0) = &H0
        ' CRCHiSet is indexed by a full byte value, 0 to 255, so a lookup with any byte lands on
        ' an entry that this handler sets. Every entry is a single-byte value written as a hex
        ' literal.
        CRCHiSet(1) = &HC1
        CRCHiSet(2) = &H81
        CRCHiSet(3) = &H40
        CRCHiSet(4) = &H1
        CRCHiSet(5) = &HC0
        CRCHiSet(6) = &H80
        CRCHiSet(7) = &H41
        CRCHiSet(8) = &H1
        CRCHiSet(9) = &HC0
        CRCHiSet(10) = &H80
        CRCHiSet(11) = &H41
        CRCHiSet(12) = &H0
        CRCHiSet(13) = &HC1
        CRCHiSet(14) = &H81
        CRCHiSet(15) = &H40
        CRCHiSet(16) = &H1
        CRCHiSet(17) = &HC0
        CRCHiSet(18) = &H80
        CRCHiSet(19) = &H41
        CRCHiSet(20) = &H0
        CRCHiSet(21) = &HC1
        CRCHiSet(22) = &H81
        CRCHiSet(23) = &H40
        CRCHiSet(24) = &H0
        CRCHiSet(25) = &HC1
        CRCHiSet(26) = &H81
        CRCHiSet(27) = &H40
        CRCHiSet(28) = &H1
        CRCHiSet(29) = &HC0
        CRCHiSet(30) = &H80
        CRCHiSet(31) = &H41
        CRCHiSet(32) = &H1
        CRCHiSet(33) = &HC0
        CRCHiSet(34) = &H80
        CRCHiSet(35) = &H41
        CRCHiSet(36) = &H0
        CRCHiSet(37) = &HC1
        CRCHiSet(38) = &H81
        CRCHiSet(39) = &H40
        CRCHiSet(40) = &H0
        CRCHiSet(41) = &HC1
        CRCHiSet(42) = &H81
        CRCHiSet(43) = &H40
        CRCHiSet(44) = &H1
        CRCHiSet(45) = &HC0
        CRCHiSet(46) = &H80
        CRCHiSet(47) = &H41
        CRCHiSet(48) = &H0
        CRCHiSet(49) = &HC1
        CRCHiSet(50) = &H81
        CRCHiSet(51) = &H40
        CRCHiSet(52) = &H1
        CRCHiSet(53) = &HC0
        CRCHiSet(54) = &H80
        CRCHiSet(55) = &H41
        CRCHiSet(56) = &H1
        CRCHiSet(57) = &HC0
        CRCHiSet(58) = &H80
        CRCHiSet(59) = &H41
        CRCHiSet(60) = &H0
        CRCHiSet(61) = &HC1
        CRCHiSet(62) = &H81
        CRCHiSet(63) = &H40
        CRCHiSet(64) = &H1
        CRCHiSet(65) = &HC0
        CRCHiSet(66) = &H80
        CRCHiSet(67) = &H41
        CRCHiSet(68) = &H0
        CRCHiSet(69) = &HC1
        CRCHiSet(70) = &H81
        CRCHiSet(71) = &H40
        CRCHiSet(72) = &H0
        CRCHiSet(73) = &HC1
        CRCHiSet(74) = &H81
        CRCHiSet(75) = &H40
        CRCHiSet(76) = &H1
        CRCHiSet(77) = &HC0
        CRCHiSet(78) = &H80
        CRCHiSet(79) = &H41
        CRCHiSet(80) = &H0
        CRCHiSet(81) = &HC1
        CRCHiSet(82) = &H81
        CRCHiSet(83) = &H40
        CRCHiSet(84) = &H1
        CRCHiSet(85) = &HC0
        CRCHiSet(86) = &H80
        CRCHiSet(87) = &H41
        CRCHiSet(88) = &H1
        CRCHiSet(89) = &HC0
        CRCHiSet(90) = &H80
        CRCHiSet(91) = &H41
        CRCHiSet(92) = &H0
        CRCHiSet(93) = &HC1
        CRCHiSet(94) = &H81
        CRCHiSet(95) = &H40
        CRCHiSet(96) = &H0
        CRCHiSet(97) = &HC1
        CRCHiSet(98) = &H81
        CRCHiSet(99) = &H40
        CRCHiSet(100) = &H1
        CRCHiSet(101) = &HC0
        CRCHiSet(102) = &H80
        CRCHiSet(103) = &H41
        CRCHiSet(104) = &H1
        CRCHiSet(105) = &HC0
        CRCHiSet(106) = &H80
        CRCHiSet(107) = &H41
        CRCHiSet(108) = &H0
        CRCHiSet(109) = &HC1
        CRCHiSet(110) = &H81
        CRCHiSet(111) = &H40
        CRCHiSet(112) = &H1
        CRCHiSet(113) = &HC0
        CRCHiSet(114) = &H80
        CRCHiSet(115) = &H41
        CRCHiSet(116) = &H0
        CRCHiSet(117) = &HC1
        CRCHiSet(118) = &H81
        CRCHiSet(119) = &H40
        CRCHiSet(120) = &H0
        CRCHiSet(121) = &HC1
        CRCHiSet(122) = &H81
        CRCHiSet(123) = &H40
        CRCHiSet(124) = &H1
        CRCHiSet(125) = &HC0
        CRCHiSet(126) = &H80
        CRCHiSet(127) = &H41
        ' Index 128 begins the upper half of the table. Each of the 256 entries is assigned by its
        ' own line, so deleting or mistyping one line changes just that slot.
        CRCHiSet(128) = &H1
        CRCHiSet(129) = &HC0
        CRCHiSet(130) = &H80
        CRCHiSet(131) = &H41
        CRCHiSet(132) = &H0
        CRCHiSet(133) = &HC1
        CRCHiSet(134) = &H81
        CRCHiSet(135) = &H40
        CRCHiSet(136) = &H0
        CRCHiSet(137) = &HC1
        CRCHiSet(138) = &H81
        CRCHiSet(139) = &H40
        CRCHiSet(140) = &H1
        CRCHiSet(141) = &HC0
        CRCHiSet(142) = &H80
        CRCHiSet(143) = &H41
        CRCHiSet(144) = &H0
        CRCHiSet(145) = &HC1
        CRCHiSet(146) = &H81
        CRCHiSet(147) = &H40
        CRCHiSet(148) = &H1
        CRCHiSet(149) = &HC0
        CRCHiSet(150) = &H80
        CRCHiSet(151) = &H41
        CRCHiSet(152) = &H1
        CRCHiSet(153) = &HC0
        CRCHiSet(154) = &H80
        CRCHiSet(155) = &H41
        CRCHiSet(156) = &H0
        CRCHiSet(157) = &HC1
        CRCHiSet(158) = &H81
        CRCHiSet(159) = &H40
        CRCHiSet(160) = &H0
        CRCHiSet(161) = &HC1
        CRCHiSet(162) = &H81
        CRCHiSet(163) = &H40
        CRCHiSet(164) = &H1
        CRCHiSet(165) = &HC0
        CRCHiSet(166) = &H80
        CRCHiSet(167) = &H41
        CRCHiSet(168) = &H1
        CRCHiSet(169) = &HC0
        CRCHiSet(170) = &H80
        CRCHiSet(171) = &H41
        CRCHiSet(172) = &H0
        CRCHiSet(173) = &HC1
        CRCHiSet(174) = &H81
        CRCHiSet(175) = &H40
        CRCHiSet(176) = &H1
        CRCHiSet(177) = &HC0
        CRCHiSet(178) = &H80
        CRCHiSet(179) = &H41
        CRCHiSet(180) = &H0
        CRCHiSet(181) = &HC1
        CRCHiSet(182) = &H81
        CRCHiSet(183) = &H40
        CRCHiSet(184) = &H0
        CRCHiSet(185) = &HC1
        CRCHiSet(186) = &H81
        CRCHiSet(187) = &H40
        CRCHiSet(188) = &H1
        CRCHiSet(189) = &HC0
        CRCHiSet(190) = &H80
        CRCHiSet(191) = &H41
        CRCHiSet(192) = &H0
        CRCHiSet(193) = &HC1
        CRCHiSet(194) = &H81
        CRCHiSet(195) = &H40
        CRCHiSet(196) = &H1
        CRCHiSet(197) = &HC0
        CRCHiSet(198) = &H80
        CRCHiSet(199) = &H41
        CRCHiSet(200) = &H1
        CRCHiSet(201) = &HC0
        CRCHiSet(202) = &H80
        CRCHiSet(203) = &H41
        CRCHiSet(204) = &H0
        CRCHiSet(205) = &HC1
        CRCHiSet(206) = &H81
        CRCHiSet(207) = &H40
        CRCHiSet(208) = &H1
        CRCHiSet(209) = &HC0
        CRCHiSet(210) = &H80
        CRCHiSet(211) = &H41
        CRCHiSet(212) = &H0
        CRCHiSet(213) = &HC1
        CRCHiSet(214) = &H81
        CRCHiSet(215) = &H40
        CRCHiSet(216) = &H0
        CRCHiSet(217) = &HC1
        CRCHiSet(218) = &H81
        CRCHiSet(219) = &H40
        CRCHiSet(220) = &H1
        CRCHiSet(221) = &HC0
        CRCHiSet(222) = &H80
        CRCHiSet(223) = &H41
        CRCHiSet(224) = &H1
        CRCHiSet(225) = &HC0
        CRCHiSet(226) = &H80
        CRCHiSet(227) = &H41
        CRCHiSet(228) = &H0
        CRCHiSet(229) = &HC1
        CRCHiSet(230) = &H81
        CRCHiSet(231) = &H40
        CRCHiSet(232) = &H0
        CRCHiSet(233) = &HC1
        CRCHiSet(234) = &H81
        CRCHiSet(235) = &H40
        CRCHiSet(236) = &H1
        CRCHiSet(237) = &HC0
        CRCHiSet(238) = &H80
        CRCHiSet(239) = &H41
        CRCHiSet(240) = &H0
        CRCHiSet(241) = &HC1
        CRCHiSet(242) = &H81
        CRCHiSet(243) = &H40
        CRCHiSet(244) = &H1
        CRCHiSet(245) = &HC0
        CRCHiSet(246) = &H80
        CRCHiSet(247) = &H41
        CRCHiSet(248) = &H1
        CRCHiSet(249) = &HC0
        CRCHiSet(250) = &H80
        CRCHiSet(251) = &H41
        CRCHiSet(252) = &H0
        CRCHiSet(253) = &HC1
        CRCHiSet(254) = &H81
        ' With slot 255 assigned, all 256 slots of CRCHiSet hold a value before CRCLoSet is
        ' filled.
        CRCHiSet(255) = &H40


        ' Same 0 to 255 layout as CRCHiSet. The two tables are edited as a pair, and every slot
        ' must be set in both.
        CRCLoSet(0) = &H0
        ' A lookup must take the same index from both tables. For example, index 1 yields &HC1
        ' from CRCHiSet and &HC0 from CRCLoSet.
        CRCLoSet(1) = &HC0
        CRCLoSet(2) = &HC1
        CRCLoSet(3) = &H1
        CRCLoSet(4) = &HC3
        CRCLoSet(5) = &H3
        CRCLoSet(6) = &H2
        CRCLoSet(7) = &HC2
        CRCLoSet(8) = &HC6
        CRCLoSet(9) = &H6
        CRCLoSet(10) = &H7
        CRCLoSet(11) = &HC7
        CRCLoSet(12) = &H5
        CRCLoSet(13) = &HC5
        CRCLoSet(14) = &HC4
        CRCLoSet(15) = &H4
        CRCLoSet(16) = &HCC
        CRCLoSet(17) = &HC
        CRCLoSet(18) = &HD
        CRCLoSet(19) = &HCD
        CRCLoSet(20) = &HF
        CRCLoSet(21) = &HCF
        CRCLoSet(22) = &HCE
        CRCLoSet(23) = &HE
        CRCLoSet(24) = &HA
        CRCLoSet(25) = &HCA
        CRCLoSet(26) = &HCB
        CRCLoSet(27) = &HB
        CRCLoSet(28) = &HC9
        CRCLoSet(29) = &H9
        CRCLoSet(30) = &H8
        CRCLoSet(31) = &HC8
        CRCLoSet(32) = &HD8
        CRCLoSet(33) = &H18
        CRCLoSet(34) = &H19
        CRCLoSet(35) = &HD9
        CRCLoSet(36) = &H1B
        CRCLoSet(37) = &HDB
        CRCLoSet(38) = &HDA
        CRCLoSet(39) = &H1A
        CRCLoSet(40) = &H1E
        CRCLoSet(41) = &HDE
        CRCLoSet(42) = &HDF
        CRCLoSet(43) = &H1F
        CRCLoSet(44) = &HDD
        CRCLoSet(45) = &H1D
        CRCLoSet(46) = &H1C
        CRCLoSet(47) = &HDC
        CRCLoSet(48) = &H14
        CRCLoSet(49) = &HD4
        CRCLoSet(50) = &HD5
        CRCLoSet(51) = &H15
        CRCLoSet(52) = &HD7
        CRCLoSet(53) = &H17
        CRCLoSet(54) = &H16
        CRCLoSet(55) = &HD6
        CRCLoSet(56) = &HD2
        CRCLoSet(57) = &H12
        CRCLoSet(58) = &H13
        CRCLoSet(59) = &HD3
        CRCLoSet(60) = &H11
        CRCLoSet(61) = &HD1
        CRCLoSet(62) = &HD0
        CRCLoSet(63) = &H10
        CRCLoSet(64) = &HF0
        CRCLoSet(65) = &H30
        CRCLoSet(66) = &H31
        CRCLoSet(67) = &HF1
        CRCLoSet(68) = &H33
        CRCLoSet(69) = &HF3
        CRCLoSet(70) = &HF2
        CRCLoSet(71) = &H32
        CRCLoSet(72) = &H36
        CRCLoSet(73) = &HF6
        CRCLoSet(74) = &HF7
        CRCLoSet(75) = &H37
        CRCLoSet(76) = &HF5
        CRCLoSet(77) = &H35
        CRCLoSet(78) = &H34
        CRCLoSet(79) = &HF4
        CRCLoSet(80) = &H3C
        CRCLoSet(81) = &HFC
        CRCLoSet(82) = &HFD
        CRCLoSet(83) = &H3D
        CRCLoSet(84) = &HFF
        CRCLoSet(85) = &H3F
        CRCLoSet(86) = &H3E
        CRCLoSet(87) = &HFE
        CRCLoSet(88) = &HFA
        CRCLoSet(89) = &H3A
        CRCLoSet(90) = &H3B
        CRCLoSet(91) = &HFB
        CRCLoSet(92) = &H39
        CRCLoSet(93) = &HF9
        CRCLoSet(94) = &HF8
        CRCLoSet(95) = &H38
        CRCLoSet(96) = &H28
        CRCLoSet(97) = &HE8
        CRCLoSet(98) = &HE9
        CRCLoSet(99) = &H29
        CRCLoSet(100) = &HEB
        CRCLoSet(101) = &H2B
        CRCLoSet(102) = &H2A
        CRCLoSet(103) = &HEA
        CRCLoSet(104) = &HEE
        CRCLoSet(105) = &H2E
        CRCLoSet(106) = &H2F
        CRCLoSet(107) = &HEF
        CRCLoSet(108) = &H2D
        CRCLoSet(109) = &HED
        CRCLoSet(110) = &HEC
        CRCLoSet(111) = &H2C
        CRCLoSet(112) = &HE4
        CRCLoSet(113) = &H24
        CRCLoSet(114) = &H25
        CRCLoSet(115) = &HE5
        CRCLoSet(116) = &H27
        CRCLoSet(117) = &HE7
        CRCLoSet(118) = &HE6
        CRCLoSet(119) = &H26
        CRCLoSet(120) = &H22
        CRCLoSet(121) = &HE2
        CRCLoSet(122) = &HE3
        CRCLoSet(123) = &H23
        CRCLoSet(124) = &HE1
        CRCLoSet(125) = &H21
        CRCLoSet(126) = &H20
        CRCLoSet(127) = &HE0
        ' At index 128, CRCLoSet holds &HA0 while CRCHiSet holds &H1, so the two tables are not
        ' copies of each other and cannot be substituted for one another.
        CRCLoSet(128) = &HA0
        CRCLoSet(129) = &H60
        CRCLoSet(130) = &H61
        CRCLoSet(131) = &HA1
        CRCLoSet(132) = &H63
        CRCLoSet(133) = &HA3
        CRCLoSet(134) = &HA2
        CRCLoSet(135) = &H62
        CRCLoSet(136) = &H66
        CRCLoSet(137) = &HA6
        CRCLoSet(138) = &HA7
        CRCLoSet(139) = &H67
        CRCLoSet(140) = &HA5
        CRCLoSet(141) = &H65
        CRCLoSet(142) = &H64
        CRCLoSet(143) = &HA4
        CRCLoSet(144) = &H6C
        CRCLoSet(145) = &HAC
        CRCLoSet(146) = &HAD
        CRCLoSet(147) = &H6D
        CRCLoSet(148) = &HAF
        CRCLoSet(149) = &H6F
        CRCLoSet(150) = &H6E
        CRCLoSet(151) = &HAE
        CRCLoSet(152) = &HAA
        CRCLoSet(153) = &H6A
        CRCLoSet(154) = &H6B
        CRCLoSet(155) = &HAB
        CRCLoSet(156) = &H69
        CRCLoSet(157) = &HA9
        CRCLoSet(158) = &HA8
        CRCLoSet(159) = &H68
        CRCLoSet(160) = &H78
        CRCLoSet(161) = &HB8
        CRCLoSet(162) = &HB9
        CRCLoSet(163) = &H79
        CRCLoSet(164) = &HBB
        CRCLoSet(165) = &H7B
        CRCLoSet(166) = &H7A
        CRCLoSet(167) = &HBA
        CRCLoSet(168) = &HBE
        CRCLoSet(169) = &H7E
        CRCLoSet(170) = &H7F
        CRCLoSet(171) = &HBF
        CRCLoSet(172) = &H7D
        CRCLoSet(173) = &HBD
        CRCLoSet(174) = &HBC
        CRCLoSet(175) = &H7C
        CRCLoSet(176) = &HB4
        CRCLoSet(177) = &H74
        CRCLoSet(178) = &H75
        CRCLoSet(179) = &HB5
        CRCLoSet(180) = &H77
        CRCLoSet(181) = &HB7
        CRCLoSet(182) = &HB6
        CRCLoSet(183) = &H76
        CRCLoSet(184) = &H72
        CRCLoSet(185) = &HB2
        CRCLoSet(186) = &HB3
        CRCLoSet(187) = &H73
        CRCLoSet(188) = &HB1
        CRCLoSet(189) = &H71
        CRCLoSet(190) = &H70
        CRCLoSet(191) = &HB0
        CRCLoSet(192) = &H50
        CRCLoSet(193) = &H90
        CRCLoSet(194) = &H91
        CRCLoSet(195) = &H51
        CRCLoSet(196) = &H93
        CRCLoSet(197) = &H53
        CRCLoSet(198) = &H52
        CRCLoSet(199) = &H92
        CRCLoSet(200) = &H96
        CRCLoSet(201) = &H56
        CRCLoSet(202) = &H57
        CRCLoSet(203) = &H97
        CRCLoSet(204) = &H55
        CRCLoSet(205) = &H95
        CRCLoSet(206) = &H94
        CRCLoSet(207) = &H54
        CRCLoSet(208) = &H9C
        CRCLoSet(209) = &H5C
        CRCLoSet(210) = &H5D
        CRCLoSet(211) = &H9D
        CRCLoSet(212) = &H5F
        CRCLoSet(213) = &H9F
        CRCLoSet(214) = &H9E
        CRCLoSet(215) = &H5E
        CRCLoSet(216) = &H5A
        CRCLoSet(217) = &H9A
        CRCLoSet(218) = &H9B
        CRCLoSet(219) = &H5B
        CRCLoSet(220) = &H99
        CRCLoSet(221) = &H59
        CRCLoSet(222) = &H58
        CRCLoSet(223) = &H98
        CRCLoSet(224) = &H88
        CRCLoSet(225) = &H48
        CRCLoSet(226) = &H49
        CRCLoSet(227) = &H89
        CRCLoSet(228) = &H4B
        CRCLoSet(229) = &H8B
        CRCLoSet(230) = &H8A
        CRCLoSet(231) = &H4A
        CRCLoSet(232) = &H4E
        CRCLoSet(233) = &H8E
        CRCLoSet(234) = &H8F
        CRCLoSet(235) = &H4F
        CRCLoSet(236) = &H8D
        CRCLoSet(237) = &H4D
        CRCLoSet(238) = &H4C
        CRCLoSet(239) = &H8C
        CRCLoSet(240) = &H44
        CRCLoSet(241) = &H84
        CRCLoSet(242) = &H85
        CRCLoSet(243) = &H45
        CRCLoSet(244) = &H87
        CRCLoSet(245) = &H47
        CRCLoSet(246) = &H46
        CRCLoSet(247) = &H86
        CRCLoSet(248) = &H82
        CRCLoSet(249) = &H42
        CRCLoSet(250) = &H43
        CRCLoSet(251) = &H83
        CRCLoSet(252) = &H41
        CRCLoSet(253) = &H81
        CRCLoSet(254) = &H80
        ' Slot 255 is the last assignment in the handler. Once it runs, both CRC tables and every
        ' other lookup array filled here are complete.
        CRCLoSet(255) = &H40

    End Sub

End Class
