Imports SURFControl.GeneralConst
Imports System.IO.Ports
Imports SurfEth.Surf_SystemConstants
Imports System.Security.Cryptography
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports Microsoft.Win32

Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the main window opens and fills all the state, lists and lookup tables the
    ''' rest of the window reads. The index-based tables filled here (status texts, labels, checksum
    ''' bytes) must be complete before any message is built or decoded.
    ''' </summary>
    Private Sub SURFMainWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ij As Integer

        'GSM Modem Initialisation
        arrayOfGSMInitString(0) = GSMModemInitialisingString3
        arrayOfGSMInitString(1) = GSMModemInitialisingString1
        arrayOfGSMInitString(2) = GSMModemInitialisingString2
        ' Slot 0 holds GSMModemInitialisingString3, so starting at index 0 begins the sequence
        ' with that string. The slot order, not the number in the constant names, sets the
        ' sequence.
        GSMInitStringIndex = 0

        'Communication
        OtherSurfByteToSend(0) = &H1E
        OtherSurfByteToSend(1) = &H4
        OtherSurfByteToSend(2) = &HD3
        OtherSurfByteToSend(3) = &H9

        'Voltages
        G_V_Scrolling = False
        U_V_Scrolling = False
        GVoltage_Pointer = 6
        UVoltage_Pointer = 6
        GVoltageSelection = 0
        UVoltageSelection = 0

        'Timer2 collective control
        Timer2_Counter_1 = 0
        Timer2_Counter_2 = 0

        'Boot Command Control
        warming_cnt = 0
        WarmingInProgress = False

        'Login dialog
        PasswordType = 4
        LoginSuccess = False

        'Serial Com Port Control
        For ij = 0 To 99
            WaitingForReply(ij) = False
            CommunicationEstablished(ij) = False
            RequestTimeOut(ij) = 0 'counting seconds
        Next

        'Specific Surf/DIMEO0 requests
        requestingFaults = False
        RequestToSend = False
        UpdatingFailed = False

        'Auto detection of modem control signals
        WaitingForSerialDetection = False
        ModemCommStatus = 0 'serial communication (working or not?)

        'Serial communication protocol
        ConnectionType = 6

        'Start with the Communication Tab raised

        MainTabs.SelectedTab = CommTab

        'Set the Column Header info at runtime
        PopulateDataGrid()

        'Initialize trending variables
        FName(0) = "SURFSample1" & ".xls"
        Sampling_Rate = 10

        ' The bound equals the index of the last ReadingNames entry ("U-Freq"), so every named
        ' reading starts out selected for sampling.
        For ij = 0 To DGV_PresetGUV
            ReadingsToSample(ij) = True
        Next

        '''''''''''''Ethernet setting to remote SURF: IP addresses'''''''''''''''''''''''
        If My.Computer.FileSystem.FileExists(EthernetRecordsFile) Then
            ' The records file is tab-separated. Each line must hold at least two fields: the unit
            ' name, then its IP address. Any further fields are ignored.
            Dim delimit() As String = New String() {vbTab}
            Dim FieldsIP() As String
            Dim IPAdd As TextFieldParser = My.Computer.FileSystem.OpenTextFieldParser(EthernetRecordsFile)

            IPAdd.Delimiters = delimit

            ' The count restarts only when the file exists. Otherwise NbreOfRecords keeps whatever
            ' value it held before this handler ran.
            NbreOfRecords = 0

            'Ethernet setting 
            lstRemoteIP.Items.Clear()

            ' Reads until EndOfData, so an empty file leaves the list empty and NbreOfRecords at
            ' 0. List item n always matches SURFNames(n) and SURFIPs(n). The file may hold no more
            ' lines than those arrays have slots.
            Do
                If Not IPAdd.EndOfData Then
                    FieldsIP = IPAdd.ReadFields()
                    SURFNames(NbreOfRecords) = FieldsIP(0)
                    SURFIPs(NbreOfRecords) = FieldsIP(1)
                    ' The list text is the name, one space, then the address.
                    lstRemoteIP.Items.Add(SURFNames(NbreOfRecords) + " " + SURFIPs(NbreOfRecords))
                    NbreOfRecords += 1
                Else
                    Exit Do
                End If
            Loop
            IPAdd.Close()
        End If

        'Provide 1st record & Set connection to OFF
        If lstRemoteIP.Items.Count <> 0 Then
            lstRemoteIP.Text = lstRemoteIP.Items(0) 'The 1st record in the file
            btnConnect.Enabled = True
        Else
            lstRemoteIP.Text = "No Records"
            btnConnect.Enabled = False
        End If

        'Disable all the Menu Command Buttons at boot time
        DisableAllButtons()

        ''''' Constructing the Letters array for SURF Display Append data
        'Initialising the Letters(x) array
        Letters(0) = " "
        ' Slots not assigned in this table keep their default value.
        Letters(1) = "A"
        Letters(2) = "b"
        Letters(3) = "C"
        Letters(4) = "d"
        Letters(5) = "E"
        Letters(6) = "F"
        Letters(7) = "G"
        Letters(8) = "H"
        Letters(9) = "I"
        Letters(10) = "J"
        ' The DGV_ names act only as positions here and in every table below. Each table is
        ' complete only if every such constant equals the slot between its literal neighbours,
        ' e.g. between 10 and 13. Renumbering one of them moves an entry in every table at once.
        Letters(DGV_PresetCrF) = "K"
        Letters(DGV_PresetUOF) = "L"
        Letters(13) = "M"
        Letters(DGV_PresetUUF) = "N"
        Letters(DGV_PresetUUFD) = "o"
        Letters(16) = "P"
        Letters(DGV_PresetUOVD) = "Q"
        Letters(DGV_PresetUUV) = "R"
        Letters(DGV_PresetUUVD) = "S"
        Letters(DGV_PresetGOF) = "T"
        Letters(DGV_PresetGOFD) = "U"
        Letters(DGV_PresetGUF) = "V"
        Letters(DGV_PresetGUFD) = "W"
        Letters(DGV_PresetGOV) = "X"
        Letters(DGV_PresetGOVD) = "Y"
        Letters(DGV_PresetGUV) = "Z"
        Letters(29) = "-"
        Letters(31) = "/"
        Letters(DGV_PresetLoBat) = "_"
        Letters(48) = "\"
        Letters(49) = "."

        ' The six voltages of each side use the same RN, SN, TN, RS, ST, TR order. They sit at 0
        ' to 5 and at DGV_PresetGOF to DGV_PresetGOVD.
        ReadingNames(0) = "G-V-RN"
        ReadingNames(1) = "G-V-SN"
        ReadingNames(2) = "G-V-TN"
        ReadingNames(3) = "G-V-RS"
        ReadingNames(4) = "G-V-ST"
        ReadingNames(5) = "G-V-TR"
        ReadingNames(6) = "KWHr"
        ReadingNames(7) = "G-Freq"
        ReadingNames(8) = "I-R"
        ReadingNames(9) = "I-S"
        ReadingNames(10) = "I-T"
        ReadingNames(DGV_PresetCrF) = "KW"
        ReadingNames(DGV_PresetUOF) = "V-DC"
        ReadingNames(13) = "RPM"
        ReadingNames(DGV_PresetUUF) = "FUEL LVL"
        ReadingNames(DGV_PresetUUFD) = "PSI"
        ReadingNames(16) = "HrMeter"
        ReadingNames(DGV_PresetUOVD) = "FUEL RATE"
        ReadingNames(DGV_PresetUUV) = "Deg.C"
        ReadingNames(DGV_PresetUUVD) = "OilHr"
        ReadingNames(DGV_PresetGOF) = "U-V-RN"
        ReadingNames(DGV_PresetGOFD) = "U-V-SN"
        ReadingNames(DGV_PresetGUF) = "U-V-TN"
        ReadingNames(DGV_PresetGUFD) = "U-V-RS"
        ReadingNames(DGV_PresetGOV) = "U-V-ST"
        ReadingNames(DGV_PresetGOVD) = "U-V-TR"
        ReadingNames(DGV_PresetGUV) = "U-Freq"


        'Initialising Surf Monitoring messages  Generator_Status(1, x)= 
        Generator_Status(1, 1) = "Engine Fault"                 '"ENGINE CONTROLLER FAULT"
        ' Row 1 and row 0 number the states differently. "Engine Ready" is at 2 here but at 1 in
        ' row 0, so an index means nothing without its row.
        Generator_Status(1, 2) = "Engine Ready"                 '"ENGINE CONTROLLER READY"
        Generator_Status(1, 3) = "Engine Counting Response Delay"           'cranking break
        Generator_Status(1, 4) = "Generator Preheating"
        Generator_Status(1, 5) = "Generator Cranking"
        Generator_Status(1, 6) = "Engine Running"
        Generator_Status(1, 7) = "Engine Warming Up"                    'BOOTING
        Generator_Status(1, 8) = "Engine Feeding load"
        Generator_Status(1, 9) = "Engine Shutting Load"
        Generator_Status(1, 10) = "Engine Cooling"
        Generator_Status(1, DGV_PresetCrF) = "Shutting Engine"
        Generator_Status(1, DGV_PresetUOF) = "Engine Not Ready"                 'NON OPERATIONAL
        Generator_Status(1, 13) = "Engine Standby"                      'Enabled
        Generator_Status(1, DGV_PresetUUF) = "Engine Running with Voltage Error"
        Generator_Status(1, DGV_PresetUUFD) = "Engine Running with Frequency Error"
        Generator_Status(1, 16) = "Engine Running with Sequence Error"        'Abnormal genset operation
        Generator_Status(1, DGV_PresetUOVD) = "Engine Counting Transfer Dead Time"

        'Initialising Surf Monitoring messages  Generator_Status(0,x)=
        Generator_Status(0, 0) = "Engine Standby"                       'missed2Ready=0X80
        Generator_Status(0, 1) = "Engine Ready"                 'ready
        Generator_Status(0, 2) = "Fault on Engine"              'engineFault
        Generator_Status(0, 3) = "Engine Cranking"              ' like ENGINE INITIATING" 'cranking
        Generator_Status(0, 4) = "Engine Running"               'operational
        Generator_Status(0, 5) = "Engine Feeding load"          'feedLoad 
        Generator_Status(0, 6) = "Engine Not Ready"             'non functional
        Generator_Status(0, 8) = "Engine Failed to Start"       'failToStart 
        ' From here up to DGV_PresetGOF, each fault sits at the same index as in
        ' ErrorCodeDescription (9 over frequency, 13 overvoltage, 17 emergency stop). Keep the two
        ' tables in step.
        Generator_Status(0, 9) = "OFreq Error on Engine"        'OFreqError
        Generator_Status(0, 10) = "UFreq Error on Engine"       'UFreqError
        Generator_Status(0, DGV_PresetCrF) = "HOT Error on Engine"       'HOTEngineError
        Generator_Status(0, DGV_PresetUOF) = "SpreFault Error on Engine" 'SpareFaultError  
        Generator_Status(0, 13) = "OVLT Error on Engine"        'OvoltError
        Generator_Status(0, DGV_PresetUUF) = "UVLT Error on Engine"        'UlowError
        Generator_Status(0, DGV_PresetUUFD) = "OLD Error on Engine"        'OLoadError
        Generator_Status(0, 16) = "BatHi Error on Engine"       'OBatError
        Generator_Status(0, DGV_PresetUOVD) = "EStop Error on Engine"       'emerStopError
        Generator_Status(0, DGV_PresetUUV) = "BatLo Error on Engine"      'underVoltError
        Generator_Status(0, DGV_PresetUUVD) = "Phase Failure on Engine"    'phaseFaultError
        Generator_Status(0, DGV_PresetGOF) = "Sequence Failure on Engine"     'sequenceFaultError
        Generator_Status(0, DGV_PresetGUVD) = "Engine Counting Response delay" 'cranking break
        Generator_Status(0, DGV_PresetCT) = "Engine Preheating"          'preheating
        Generator_Status(0, 31) = "Engine Warming Up"               ' ENGINE INITIATING" 'booting
        Generator_Status(0, 32) = "Engine Counting Xfer dead time"    'predelestart
        Generator_Status(0, 33) = "Shutting Load in"         'preflestop
        Generator_Status(0, 34) = "Engine Cooling"         'postrunning
        Generator_Status(0, 35) = "Shutting Engine"                  'stopping
        Generator_Status(0, DGV_PresetOPS) = "Running with voltage Error"        'Over voltError
        Generator_Status(0, DGV_PresetLOP) = "Running with Freq Error"      ' overshootabnormalError
        Generator_Status(0, DGV_PresetLOA) = "Running with Sequence Error"      'last run
        ' These six faults follow ErrorCodeDescription 3 to 8 in the same order, but at different
        ' indices. A change to one list needs the matching change in the other.
        Generator_Status(0, 39) = "Low Oil Pressure"     ' lowOilPressure
        Generator_Status(0, 40) = "High engine temperature"    'highEngine Temp
        Generator_Status(0, 41) = "Low Fuel Level"       'lowFuelLvl
        Generator_Status(0, DGV_PresetCHT) = "Low Coolant"        'lowCoolant
        Generator_Status(0, DGV_PresetDCD) = "Low Dynamo Volt."    'lowDynVoltage
        Generator_Status(0, DGV_PresetDSD) = "CAN Fault"          'canFault

        'Initialising Surf Monitoring messages  Utility_Status(x)=
        Utility_Status(2) = "Utility Absent"
        ' The same texts appear under two index ranges: 2 to 5 and DGV_PresetGOFD to
        ' DGV_PresetGOVD. Both ranges stay populated, so a wording change belongs in both. The
        ' dead-time text is likewise at 9 and at 30.
        Utility_Status(3) = "Utility Voltage Error"
        Utility_Status(4) = "Utility Frequency Error"
        Utility_Status(5) = "Utility Sequence Error"
        Utility_Status(7) = "Utility Warming Up"           'dévaporation
        Utility_Status(8) = "Utility Feeding Load"
        Utility_Status(9) = "Utility Counting Transfer Dead Time"
        Utility_Status(DGV_PresetGOFD) = "Utility Absent"                 'ULabsent
        Utility_Status(DGV_PresetGUF) = "Utility running on Load"          'Usupply
        Utility_Status(DGV_PresetGUFD) = "Utility Voltage Error"        'ULvfl
        Utility_Status(DGV_PresetGOV) = "Utility Frequency Error"           'ULffl
        Utility_Status(DGV_PresetGOVD) = "Utility Sequence Error"           'ULsfl 
        Utility_Status(DGV_PresetGUV) = "Utility Ready"                  'ULok
        Utility_Status(29) = "Utility Counting Restoration delay"   'mesbascule
        Utility_Status(30) = "Utility Counting Transfer Dead Time"    'mesmontée  

        ' Codes 0 and 1 get entries of their own, so a lookup there returns a string rather than
        ' an unassigned slot.
        ErrorCodeDescription(0) = ""
        ErrorCodeDescription(1) = ""
        ErrorCodeDescription(2) = "Start Failure"                '"Failed to Start" 'in READY mode
        ErrorCodeDescription(3) = "Low Oil Pressure"
        ErrorCodeDescription(4) = "High Engine Temperature"
        ErrorCodeDescription(5) = "Low Fuel Level"
        ErrorCodeDescription(6) = "Coolant Low"
        ErrorCodeDescription(7) = "Low Dynamo Voltage"
        ErrorCodeDescription(8) = "CAN Fault"
        ErrorCodeDescription(9) = "Over Frequency"
        ErrorCodeDescription(10) = "Under Frequency"
        ErrorCodeDescription(DGV_PresetCrF) = "High Oil Temperature"
        ErrorCodeDescription(DGV_PresetUOF) = "Spare Fault"
        ErrorCodeDescription(13) = "Overvoltage"
        ErrorCodeDescription(DGV_PresetUUF) = "Undervoltage"
        ErrorCodeDescription(DGV_PresetUUFD) = "Overload"
        ErrorCodeDescription(16) = "High Battery Voltage"
        ErrorCodeDescription(DGV_PresetUOVD) = "Emergency Stop"
        ErrorCodeDescription(DGV_PresetUUV) = "Low Battery Voltage"
        ErrorCodeDescription(DGV_PresetUUVD) = "Phase Failure"
        ErrorCodeDescription(DGV_PresetGOF) = "Sequence Failure"


        'Initialisation of IO labels
        OutputLabels(0) = "N/A"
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
        OutputLabels(DGV_PresetCrF) = "OLD"
        OutputLabels(DGV_PresetUOF) = "STF"
        OutputLabels(13) = "AUT"

        ' Index 0 is "N/A" in both IO label tables, so a selection of 0 still has a label.
        InputLabels(0) = "N/A"
        InputLabels(1) = "OPS"
        InputLabels(2) = "ETS"
        InputLabels(3) = "OTS"
        InputLabels(4) = "LFO"
        InputLabels(5) = "LFC"
        InputLabels(6) = "LMP"

        ' RCLabels and LCLLabels have only slots 0 and 1. Any index outside that range is not
        ' covered.
        RCLabels(0) = "GRD"
        RCLabels(1) = "SUP"

        LCLLabels(0) = "Nc"
        LCLLabels(1) = "No"



        'Builds a table of values to find crc, the high and low bytes must be done separately, so set up two arrays

        CRCHiSet(0) = &H0
        ' Both checksum tables hold one entry for every byte value from 0 to 255, so any byte can
        ' be used as an index. A slot left unset or mistyped gives a wrong checksum for every
        ' message containing that byte.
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
        ' Named constants fill the slots between the literal indices here as well. A constant off
        ' by one leaves one slot at its default and overwrites its neighbour.
        CRCHiSet(DGV_PresetCrF) = &H41
        CRCHiSet(DGV_PresetUOF) = &H0
        CRCHiSet(13) = &HC1
        CRCHiSet(DGV_PresetUUF) = &H81
        CRCHiSet(DGV_PresetUUFD) = &H40
        CRCHiSet(16) = &H1
        CRCHiSet(DGV_PresetUOVD) = &HC0
        CRCHiSet(DGV_PresetUUV) = &H80
        CRCHiSet(DGV_PresetUUVD) = &H41
        CRCHiSet(DGV_PresetGOF) = &H0
        CRCHiSet(DGV_PresetGOFD) = &HC1
        CRCHiSet(DGV_PresetGUF) = &H81
        CRCHiSet(DGV_PresetGUFD) = &H40
        CRCHiSet(DGV_PresetGOV) = &H0
        CRCHiSet(DGV_PresetGOVD) = &HC1
        CRCHiSet(DGV_PresetGUV) = &H81
        CRCHiSet(DGV_PresetGUVD) = &H40
        CRCHiSet(DGV_PresetCT) = &H1
        CRCHiSet(29) = &HC0
        CRCHiSet(30) = &H80
        CRCHiSet(31) = &H41
        CRCHiSet(32) = &H1
        CRCHiSet(33) = &HC0
        CRCHiSet(34) = &H80
        CRCHiSet(35) = &H41
        CRCHiSet(DGV_PresetOPS) = &H0
        CRCHiSet(DGV_PresetLOP) = &HC1
        CRCHiSet(DGV_PresetLOA) = &H81
        CRCHiSet(39) = &H40
        CRCHiSet(40) = &H0
        CRCHiSet(41) = &HC1
        CRCHiSet(DGV_PresetCHT) = &H81
        CRCHiSet(DGV_PresetDCD) = &H40
        CRCHiSet(DGV_PresetDSD) = &H1
        CRCHiSet(DGV_PresetHiBat) = &HC0
        CRCHiSet(DGV_PresetHiBatD) = &H80
        CRCHiSet(DGV_PresetLoBat) = &H41
        CRCHiSet(48) = &H0
        CRCHiSet(49) = &HC1
        ' Every CRCHiSet entry takes one of only eight values: 00, 01, 40, 41, 80, 81, C0 or C1.
        ' Any other value in this table stands out against that pattern.
        CRCHiSet(DGV_PresetO1) = &H81
        CRCHiSet(51) = &H40
        CRCHiSet(52) = &H1
        CRCHiSet(DGV_PresetO4) = &HC0
        CRCHiSet(54) = &H80
        CRCHiSet(55) = &H41
        CRCHiSet(DGV_PresetRC) = &H1
        CRCHiSet(DGV_PresetI1) = &HC0
        CRCHiSet(DGV_PresetI2) = &H80
        CRCHiSet(DGV_PresetI3) = &H41
        CRCHiSet(60) = &H0
        CRCHiSet(DGV_PresetI5) = &HC1
        CRCHiSet(DGV_PresetRHR) = &H81
        CRCHiSet(DGV_PresetECU) = &H40
        CRCHiSet(DGV_PresetAPP) = &H1
        CRCHiSet(DGV_PresetIDL) = &HC0
        CRCHiSet(66) = &H80
        CRCHiSet(DGV_PresetUserPass) = &H41
        CRCHiSet(68) = &H0
        CRCHiSet(DGV_PresetClientPass) = &HC1
        CRCHiSet(70) = &H81
        CRCHiSet(DGV_PresetSurfMode) = &H40
        CRCHiSet(DGV_PresetModemType) = &H0
        CRCHiSet(DGV_PresetPhoneNb) = &HC1
        CRCHiSet(74) = &H81
        CRCHiSet(75) = &H40
        CRCHiSet(76) = &H1
        CRCHiSet(77) = &HC0
        CRCHiSet(78) = &H80
        CRCHiSet(79) = &H41
        CRCHiSet(80) = &H0
        CRCHiSet(81) = &HC1
        CRCHiSet(DGV_PresetSiteID) = &H81
        CRCHiSet(83) = &H40
        CRCHiSet(84) = &H1
        CRCHiSet(85) = &HC0
        CRCHiSet(86) = &H80
        CRCHiSet(87) = &H41
        CRCHiSet(DGV_PresetDHCP) = &H1
        CRCHiSet(DGV_PresetIPAddr) = &HC0
        CRCHiSet(90) = &H80
        CRCHiSet(91) = &H41
        CRCHiSet(92) = &H0
        CRCHiSet(DGV_PresetSubnetMask) = &HC1
        CRCHiSet(94) = &H81
        CRCHiSet(95) = &H40
        CRCHiSet(96) = &H0
        CRCHiSet(DGV_PresetGateway) = &HC1
        CRCHiSet(98) = &H81
        CRCHiSet(99) = &H40
        CRCHiSet(100) = &H1
        CRCHiSet(DGV_PresetU_PHC) = &HC0
        CRCHiSet(DGV_PresetG_PHC) = &H80
        CRCHiSet(DGV_PresetDate) = &H41
        CRCHiSet(104) = &H1
        CRCHiSet(105) = &HC0
        CRCHiSet(DGV_PresetHour) = &H80
        CRCHiSet(107) = &H41
        CRCHiSet(108) = &H0
        CRCHiSet(DGV_PresetReadyHour) = &HC1
        CRCHiSet(DGV_PresetReadyMinutes) = &H81
        CRCHiSet(111) = &H40
        CRCHiSet(DGV_PresetStandByHour) = &H1
        CRCHiSet(113) = &HC0
        CRCHiSet(114) = &H80
        CRCHiSet(DGV_PresetReadyDays) = &H41
        CRCHiSet(DGV_PresetReadySunday) = &H0
        CRCHiSet(DGV_PresetReadyMonday) = &HC1
        CRCHiSet(DGV_PresetReadyTuesday) = &H81
        CRCHiSet(DGV_PresetReadyWednesday) = &H40
        CRCHiSet(DGV_PresetReadyThursday) = &H0
        CRCHiSet(DGV_PresetReadyFriday) = &HC1
        CRCHiSet(DGV_PresetReadySaturday) = &H81
        CRCHiSet(DGV_PresetWeeklyExercise) = &H40
        CRCHiSet(DGV_PresetExtraBytes) = &H1
        CRCHiSet(125) = &HC0
        CRCHiSet(126) = &H80
        CRCHiSet(127) = &H41
        CRCHiSet(128) = &H1
        CRCHiSet(129) = &HC0
        CRCHiSet(130) = &H80
        CRCHiSet(131) = &H41
        CRCHiSet(132) = &H0
        CRCHiSet(133) = &HC1
        CRCHiSet(134) = &H81
        CRCHiSet(135) = &H40
        CRCHiSet(136) = &H0
        CRCHiSet(DGV_PresetServerName) = &HC1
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
        CRCHiSet(DGV_PresetServerIp) = &H41
        CRCHiSet(168) = &H1
        CRCHiSet(169) = &HC0
        CRCHiSet(170) = &H80
        CRCHiSet(DGV_Preset_AN1) = &H41
        CRCHiSet(DGV_Preset_AN2) = &H0
        CRCHiSet(DGV_Preset_AN3) = &HC1
        CRCHiSet(DGV_Preset_AN4) = &H81
        CRCHiSet(DGV_PresetHourMeter) = &H40
        CRCHiSet(176) = &H1
        CRCHiSet(DGV_PresetKWHr) = &HC0
        CRCHiSet(178) = &H80
        CRCHiSet(179) = &H41
        CRCHiSet(180) = &H0
        CRCHiSet(DGV_RstOilh) = &HC1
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
        CRCHiSet(255) = &H40


        ' Same 0 to 255 layout as CRCHiSet, with the same named constants used as positions. The
        ' two tables are edited as a pair, and every slot must be set in both.
        CRCLoSet(0) = &H0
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
        CRCLoSet(DGV_PresetCrF) = &HC7
        CRCLoSet(DGV_PresetUOF) = &H5
        CRCLoSet(13) = &HC5
        CRCLoSet(DGV_PresetUUF) = &HC4
        CRCLoSet(DGV_PresetUUFD) = &H4
        CRCLoSet(16) = &HCC
        CRCLoSet(DGV_PresetUOVD) = &HC
        CRCLoSet(DGV_PresetUUV) = &HD
        CRCLoSet(DGV_PresetUUVD) = &HCD
        CRCLoSet(DGV_PresetGOF) = &HF
        CRCLoSet(DGV_PresetGOFD) = &HCF
        CRCLoSet(DGV_PresetGUF) = &HCE
        CRCLoSet(DGV_PresetGUFD) = &HE
        CRCLoSet(DGV_PresetGOV) = &HA
        CRCLoSet(DGV_PresetGOVD) = &HCA
        CRCLoSet(DGV_PresetGUV) = &HCB
        CRCLoSet(DGV_PresetGUVD) = &HB
        CRCLoSet(DGV_PresetCT) = &HC9
        CRCLoSet(29) = &H9
        CRCLoSet(30) = &H8
        CRCLoSet(31) = &HC8
        CRCLoSet(32) = &HD8
        CRCLoSet(33) = &H18
        CRCLoSet(34) = &H19
        CRCLoSet(35) = &HD9
        CRCLoSet(DGV_PresetOPS) = &H1B
        CRCLoSet(DGV_PresetLOP) = &HDB
        CRCLoSet(DGV_PresetLOA) = &HDA
        CRCLoSet(39) = &H1A
        CRCLoSet(40) = &H1E
        CRCLoSet(41) = &HDE
        CRCLoSet(DGV_PresetCHT) = &HDF
        CRCLoSet(DGV_PresetDCD) = &H1F
        CRCLoSet(DGV_PresetDSD) = &HDD
        CRCLoSet(DGV_PresetHiBat) = &H1D
        CRCLoSet(DGV_PresetHiBatD) = &H1C
        CRCLoSet(DGV_PresetLoBat) = &HDC
        CRCLoSet(48) = &H14
        CRCLoSet(49) = &HD4
        CRCLoSet(DGV_PresetO1) = &HD5
        CRCLoSet(51) = &H15
        CRCLoSet(52) = &HD7
        CRCLoSet(DGV_PresetO4) = &H17
        CRCLoSet(54) = &H16
        CRCLoSet(55) = &HD6
        CRCLoSet(DGV_PresetRC) = &HD2
        CRCLoSet(DGV_PresetI1) = &H12
        CRCLoSet(DGV_PresetI2) = &H13
        CRCLoSet(DGV_PresetI3) = &HD3
        CRCLoSet(60) = &H11
        CRCLoSet(DGV_PresetI5) = &HD1
        CRCLoSet(DGV_PresetRHR) = &HD0
        CRCLoSet(DGV_PresetECU) = &H10
        CRCLoSet(DGV_PresetAPP) = &HF0
        CRCLoSet(DGV_PresetIDL) = &H30
        CRCLoSet(66) = &H31
        CRCLoSet(DGV_PresetUserPass) = &HF1
        CRCLoSet(68) = &H33
        CRCLoSet(DGV_PresetClientPass) = &HF3
        CRCLoSet(70) = &HF2
        CRCLoSet(DGV_PresetSurfMode) = &H32
        CRCLoSet(DGV_PresetModemType) = &H36
        CRCLoSet(DGV_PresetPhoneNb) = &HF6
        CRCLoSet(74) = &HF7
        CRCLoSet(75) = &H37
        CRCLoSet(76) = &HF5
        CRCLoSet(77) = &H35
        CRCLoSet(78) = &H34
        CRCLoSet(79) = &HF4
        CRCLoSet(80) = &H3C
        CRCLoSet(81) = &HFC
        CRCLoSet(DGV_PresetSiteID) = &HFD
        CRCLoSet(83) = &H3D
        CRCLoSet(84) = &HFF
        CRCLoSet(85) = &H3F
        CRCLoSet(86) = &H3E
        CRCLoSet(87) = &HFE
        CRCLoSet(DGV_PresetDHCP) = &HFA
        CRCLoSet(DGV_PresetIPAddr) = &H3A
        CRCLoSet(90) = &H3B
        CRCLoSet(91) = &HFB
        CRCLoSet(92) = &H39
        CRCLoSet(DGV_PresetSubnetMask) = &HF9
        CRCLoSet(94) = &HF8
        CRCLoSet(95) = &H38
        CRCLoSet(96) = &H28
        CRCLoSet(DGV_PresetGateway) = &HE8
        CRCLoSet(98) = &HE9
        CRCLoSet(99) = &H29
        CRCLoSet(100) = &HEB
        CRCLoSet(DGV_PresetU_PHC) = &H2B
        CRCLoSet(DGV_PresetG_PHC) = &H2A
        CRCLoSet(DGV_PresetDate) = &HEA
        CRCLoSet(104) = &HEE
        CRCLoSet(105) = &H2E
        CRCLoSet(DGV_PresetHour) = &H2F
        CRCLoSet(107) = &HEF
        CRCLoSet(108) = &H2D
        CRCLoSet(DGV_PresetReadyHour) = &HED
        CRCLoSet(DGV_PresetReadyMinutes) = &HEC
        CRCLoSet(111) = &H2C
        CRCLoSet(DGV_PresetStandByHour) = &HE4
        CRCLoSet(113) = &H24
        CRCLoSet(114) = &H25
        CRCLoSet(DGV_PresetReadyDays) = &HE5
        CRCLoSet(DGV_PresetReadySunday) = &H27
        CRCLoSet(DGV_PresetReadyMonday) = &HE7
        CRCLoSet(DGV_PresetReadyTuesday) = &HE6
        CRCLoSet(DGV_PresetReadyWednesday) = &H26
        CRCLoSet(DGV_PresetReadyThursday) = &H22
        CRCLoSet(DGV_PresetReadyFriday) = &HE2
        CRCLoSet(DGV_PresetReadySaturday) = &HE3
        CRCLoSet(DGV_PresetWeeklyExercise) = &H23
        CRCLoSet(DGV_PresetExtraBytes) = &HE1
        CRCLoSet(125) = &H21
        CRCLoSet(126) = &H20
        CRCLoSet(127) = &HE0
        CRCLoSet(128) = &HA0
        CRCLoSet(129) = &H60
        CRCLoSet(130) = &H61
        CRCLoSet(131) = &HA1
        CRCLoSet(132) = &H63
        CRCLoSet(133) = &HA3
        CRCLoSet(134) = &HA2
        CRCLoSet(135) = &H62
        CRCLoSet(136) = &H66
        CRCLoSet(DGV_PresetServerName) = &HA6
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
        CRCLoSet(DGV_PresetServerIp) = &HBA
        CRCLoSet(168) = &HBE
        CRCLoSet(169) = &H7E
        CRCLoSet(170) = &H7F
        CRCLoSet(DGV_Preset_AN1) = &HBF
        CRCLoSet(DGV_Preset_AN2) = &H7D
        CRCLoSet(DGV_Preset_AN3) = &HBD
        CRCLoSet(DGV_Preset_AN4) = &HBC
        CRCLoSet(DGV_PresetHourMeter) = &H7C
        CRCLoSet(176) = &HB4
        CRCLoSet(DGV_PresetKWHr) = &H74
        CRCLoSet(178) = &H75
        CRCLoSet(179) = &HB5
        CRCLoSet(180) = &H77
        CRCLoSet(DGV_RstOilh) = &HB7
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
        CRCLoSet(255) = &H40

    End Sub

End Class
