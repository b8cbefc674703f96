' Declares the main window's designer controls, the protocol, modem and layout constants, and the
' mutable state fields. Each of these is shared across the partial class. The connection-type
' constants feed the ConnNumber enum, and the controller-type constants feed SurfVersionCode. The
' modem AT strings and result-code constants describe a Hayes-style dial sequence, and the modem
' state codes number its steps. Option Strict Off permits late binding and implicit narrowing
' conversions, such as Integer to Byte, anywhere in this class.
Option Strict Off

Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.VisualBasic.PowerPacks
Imports System.IO.Ports
Imports System.IO
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowSurfStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDataCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem54 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem55 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblUStatus As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents btnViewFault As System.Windows.Forms.Button
    Friend WithEvents Label154 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents O1 As System.Windows.Forms.Label
    Friend WithEvents O2 As System.Windows.Forms.Label
    Friend WithEvents O3 As System.Windows.Forms.Label
    Friend WithEvents O4 As System.Windows.Forms.Label
    Friend WithEvents O5 As System.Windows.Forms.Label
    Friend WithEvents O6 As System.Windows.Forms.Label
    ''' <summary>
    ''' PowerPacks shapes such as the OvalShape LEDs below are not ordinary controls. They are drawn
    ''' only when they sit inside a ShapeContainer.
    ''' </summary>
    Friend WithEvents ShapeContainer4 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents O3Led As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O6Led As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O5Led As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O4Led As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O2Led As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O1Led As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents ShowParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents I1Name As System.Windows.Forms.Label
    Friend WithEvents I2Name As System.Windows.Forms.Label
    Friend WithEvents I3Name As System.Windows.Forms.Label
    Friend WithEvents I4Name As System.Windows.Forms.Label
    Friend WithEvents I5Name As System.Windows.Forms.Label
    Friend WithEvents O1Name As System.Windows.Forms.Label
    Friend WithEvents O2Name As System.Windows.Forms.Label
    Friend WithEvents O3Name As System.Windows.Forms.Label
    Friend WithEvents O4Name As System.Windows.Forms.Label
    Friend WithEvents O5Name As System.Windows.Forms.Label
    Friend WithEvents O6Name As System.Windows.Forms.Label
    Friend WithEvents CalenderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommTab As System.Windows.Forms.TabPage
    Friend WithEvents btnLineModemCheck As System.Windows.Forms.RadioButton
    Friend WithEvents btnEthernetCheck As System.Windows.Forms.RadioButton
    Friend WithEvents btnUSBCheck As System.Windows.Forms.RadioButton
    Friend WithEvents btnRS232Check As System.Windows.Forms.RadioButton
    Friend WithEvents btnGSMCheck As System.Windows.Forms.RadioButton
    Friend WithEvents grpConnection As System.Windows.Forms.GroupBox
    Friend WithEvents ShowCommunication As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpAddData As System.Windows.Forms.GroupBox
    Friend WithEvents lstCOMPorts As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPhoneNbre As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnDeleteRecord As System.Windows.Forms.Button
    Friend WithEvents lstRemoteIP As System.Windows.Forms.ComboBox
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnDisconnect As System.Windows.Forms.Button
    Friend WithEvents LCLType As System.Windows.Forms.Label
    Friend WithEvents RCType As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents LCLLed As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DataCenter As System.Windows.Forms.GroupBox
    Friend WithEvents btnLoadFactorySettings As System.Windows.Forms.Button
    Friend WithEvents OtherSurfStatus As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, so its handler can touch the
    ''' controls above without marshalling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents ParameterAlias As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParameterDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParameterValue As System.Windows.Forms.DataGridViewTextBoxColumn


#Region "Constants Declaration Region"


#Region "Connection Types"
    'Connection constants
    Public Const RS232 As Integer = 1
    ''' <summary>
    ''' The values run from 1 to 6 with no gaps, and NoConnection is the highest. Zero is not one of
    ''' these codes, so an Integer left at its default of 0 matches none of them.
    ''' </summary>
    Public Const LineModem As Integer = 2
    Public Const GSMModem As Integer = 3
    Public Const USB As Integer = 4
    Public Const Ethernet As Integer = 5
    Public Const NoConnection As Integer = 6
    ''' <summary>
    ''' Each member reuses a connection constant, so converting an enum value to Integer gives the
    ''' same number as the matching constant. Bootloader is 7, which lies above NoConnection (6) and
    ''' so cannot collide with a real connection code.
    ''' </summary>
    Public Enum ConnNumber
        Serial_RS232 = RS232
        ''' <summary>
        ''' The class name is needed here because the bare name LineModem inside the enum would
        ''' refer to this enum member itself. That would make the initializer circular. Serial_RS232
        ''' can use RS232 unqualified because the names differ.
        ''' </summary>
        LineModem = SURFMainWindow.LineModem
        GSMModem = SURFMainWindow.GSMModem
        USB_Direct = USB
        Ethernet_COMM = Ethernet
        Bootloader = 7
    End Enum
#End Region


#Region "SURF Function Codes"
    ''' <summary>
    ''' The codes are consecutive from 30 to 35, and then the view-error codes run from 39 to 41.
    ''' </summary>
    Public Const NormalDataFC As Integer = 30
    Public Const EraseErrorsFC As Integer = 31
    Public Const SetParamFC As Integer = 32
    Public Const TestModuleFC As Integer = 33
    Public Const ResetOilHrFC As Integer = 34
    Public Const ChangeModeFC As Integer = 35
    Public Const ViewErrorFC As Integer = 39
    Public Const ViewErrorFC1 As Integer = 40
    Public Const ViewErrorFC2 As Integer = 41
    ''' <summary>
    ''' NoFaultsFC has the value 40, the same as ViewErrorFC1. A received code of 40 therefore
    ''' compares equal to both names.
    ''' </summary>
    Public Const NoFaultsFC As Integer = 40
#End Region


#Region "Error Code Constants"

    ''' <summary>
    ''' These are four consecutive codes, 0 to 3. The _ES names sit two above their base names: AMF
    ''' 0 → 2, AST 1 → 3.
    ''' </summary>
    Public Const SURF_AMF As Integer = 0
    Public Const SURF_AST As Integer = 1
    Public Const SURF_AMF_ES As Integer = 2
    Public Const SURF_AST_ES As Integer = 3
#End Region

    ''' <summary>
    ''' This is a relative file name. Any file API given it resolves it against the process's
    ''' current working directory, not the executable's folder.
    ''' </summary>
    Public Const EthernetRecordsFile As String = "EthernetRecords.xls"
#End Region



#Region "Operating Mode Constants"
    ''' <summary>
    ''' The mode codes start at 1, so 0 is not a valid operating mode.
    ''' </summary>
    Private Const OffMode As Integer = 1
    Private Const ManualMode As Integer = 2
    Private Const AutoMode As Integer = 3
    Private Const MainsOnlyMode As Integer = 4
#End Region


#Region "Mode Selection Constants"

#End Region


#Region "Column Indices for AMF"
#End Region


#Region "AMF Preset values Index"
#End Region


#Region "Preset Values Array"
#End Region


#Region "SURF Controller Type"
    ''' <summary>
    ''' These values supply SurfVersionCode below: SurfAMF = 0 and SurfVI = 1. Converting an enum
    ''' value to Integer gives the raw code.
    ''' </summary>
    Private Const Surf120 As Integer = 0
    Private Const Surf110 As Integer = 1
    Public Enum SurfVersionCode
        SurfAMF = Surf120
        SurfVI = Surf110
    End Enum
#End Region


#Region "GSM Modem Phase"
#End Region


#Region "ParameterDataGridView Columns Indices for AMF"
    ''' <summary>
    ''' Most indices rise by one. Where a gap appears, the earlier entry has room for several
    ''' positions. For example, IPAddr 89 → SubnetMask 93 → Gateway 97 leaves four positions each,
    ''' and PhoneNb 73 → SiteID 82 leaves nine.
    ''' </summary>
    Private Const DGV_PresetRSP As Integer = 0
    Private Const DGV_PresetPRH As Integer = 1
    Private Const DGV_PresetStarter As Integer = 2
    Private Const DGV_PresetbET As Integer = 3
    Private Const DGV_PresetAttempts As Integer = 4
    Private Const DGV_PresetByPD As Integer = 5
    Private Const DGV_PresetWarmingUp As Integer = 6
    Private Const DGV_PresetMRTD As Integer = 7
    Private Const DGV_PresetXFRD As Integer = 8
    Private Const DGV_PresetCoolngD As Integer = 9
    Private Const DGV_PresetCuttOffD As Integer = 10
    Private Const DGV_PresetCrF As Integer = 11
    Private Const DGV_PresetUOF As Integer = 12
    Private Const DGV_PresetUOFD As Integer = 13
    Private Const DGV_PresetUUF As Integer = 14
    Private Const DGV_PresetUUFD As Integer = 15
    Private Const DGV_PresetUOV As Integer = 16
    Private Const DGV_PresetUOVD As Integer = 17
    Private Const DGV_PresetUUV As Integer = 18
    Private Const DGV_PresetUUVD As Integer = 19
    Private Const DGV_PresetGOF As Integer = 20
    Private Const DGV_PresetGOFD As Integer = 21
    Private Const DGV_PresetGUF As Integer = 22
    Private Const DGV_PresetGUFD As Integer = 23
    Private Const DGV_PresetGOV As Integer = 24
    Private Const DGV_PresetGOVD As Integer = 25
    Private Const DGV_PresetGUV As Integer = 26
    Private Const DGV_PresetGUVD As Integer = 27
    Private Const DGV_PresetCT As Integer = 28
    ''' <summary>
    ''' Index 29 is skipped, so OLD starts at 30 rather than following CT at 28 directly.
    ''' </summary>
    Private Const DGV_PresetOLD As Integer = 30
    Private Const DGV_PresetOLDD As Integer = 31
    Private Const DGV_PresetDON As Integer = 32
    Private Const DGV_PresetDOD As Integer = 33
    Private Const DGV_PresetDOF As Integer = 34
    Private Const DGV_PresetBOP As Integer = 35
    Private Const DGV_PresetOPS As Integer = 36
    Private Const DGV_PresetLOP As Integer = 37
    Private Const DGV_PresetLOA As Integer = 38
    Private Const DGV_PresetETS As Integer = 39
    Private Const DGV_PresetHTP As Integer = 40
    Private Const DGV_PresetHTA As Integer = 41
    Private Const DGV_PresetCHT As Integer = 42
    Private Const DGV_PresetDCD As Integer = 43
    Private Const DGV_PresetDSD As Integer = 44
    Private Const DGV_PresetHiBat As Integer = 45
    Private Const DGV_PresetHiBatD As Integer = 46
    Private Const DGV_PresetLoBat As Integer = 47
    Private Const DGV_PresetLoBatD As Integer = 48
    Private Const DGV_PresetLCL As Integer = 49
    Private Const DGV_PresetO1 As Integer = 50
    Private Const DGV_PresetO2 As Integer = 51
    Private Const DGV_PresetO3 As Integer = 52
    Private Const DGV_PresetO4 As Integer = 53
    Private Const DGV_PresetO5 As Integer = 54
    Private Const DGV_PresetO6 As Integer = 55
    Private Const DGV_PresetRC As Integer = 56
    Private Const DGV_PresetI1 As Integer = 57
    Private Const DGV_PresetI2 As Integer = 58
    Private Const DGV_PresetI3 As Integer = 59
    Private Const DGV_PresetI4 As Integer = 60
    Private Const DGV_PresetI5 As Integer = 61
    Private Const DGV_PresetRHR As Integer = 62
    Private Const DGV_PresetECU As Integer = 63
    Private Const DGV_PresetAPP As Integer = 64
    Private Const DGV_PresetIDL As Integer = 65
    Private Const DGV_PresetSPD As Integer = 66
    ''' <summary>
    ''' UserPass at 67 and ClientPass at 69 each leave two positions. SurfMode then resumes at 71.
    ''' </summary>
    Private Const DGV_PresetUserPass As Integer = 67
    Private Const DGV_PresetClientPass As Integer = 69
    Private Const DGV_PresetSurfMode As Integer = 71
    Private Const DGV_PresetModemType As Integer = 72
    Private Const DGV_PresetPhoneNb As Integer = 73
    Private Const DGV_PresetSiteID As Integer = 82
    Private Const DGV_PresetDHCP As Integer = 88
    Private Const DGV_PresetIPAddr As Integer = 89
    Private Const DGV_PresetSubnetMask As Integer = 93
    Private Const DGV_PresetGateway As Integer = 97
    Private Const DGV_PresetU_PHC As Integer = 101
    Private Const DGV_PresetG_PHC As Integer = 102
    ''' <summary>
    ''' Date spans 103–105 and Hour spans 106–108 before ReadyHour at 109. StandByHour at 112 leaves
    ''' three positions before ReadyDays at 115.
    ''' </summary>
    Private Const DGV_PresetDate As Integer = 103
    Private Const DGV_PresetHour As Integer = 106
    Private Const DGV_PresetReadyHour As Integer = 109
    Private Const DGV_PresetReadyMinutes As Integer = 110
    Private Const DGV_PresetStandByHour As Integer = 112
    Private Const DGV_PresetReadyDays As Integer = 115
    ''' <summary>
    ''' The seven weekday indices run contiguously from Sunday 116 to Saturday 122, so a day's index
    ''' is 116 plus its 0-based position from Sunday. For example, Wednesday is 116 + 3 = 119.
    ''' </summary>
    Private Const DGV_PresetReadySunday As Integer = 116
    Private Const DGV_PresetReadyMonday As Integer = 117
    Private Const DGV_PresetReadyTuesday As Integer = 118
    Private Const DGV_PresetReadyWednesday As Integer = 119
    Private Const DGV_PresetReadyThursday As Integer = 120
    Private Const DGV_PresetReadyFriday As Integer = 121
    Private Const DGV_PresetReadySaturday As Integer = 122

    Private Const DGV_PresetWeeklyExercise As Integer = 123
    ''' <summary>
    ''' ExtraBytes at 124 leaves thirteen positions before ServerName at 137. ServerName then leaves
    ''' thirty positions before ServerIp at 167.
    ''' </summary>
    Private Const DGV_PresetExtraBytes As Integer = 124
    Private Const DGV_PresetServerName As Integer = 137
    Private Const DGV_PresetServerIp As Integer = 167
    Private Const DGV_Preset_AN1 As Integer = 171
    Private Const DGV_Preset_AN2 As Integer = 172
    Private Const DGV_Preset_AN3 As Integer = 173
    Private Const DGV_Preset_AN4 As Integer = 174
    ''' <summary>
    ''' HourMeter 175 → KWHr 177 → RstOilh 181 leaves two positions for the hour meter and four for
    ''' KWHr.
    ''' </summary>
    Private Const DGV_PresetHourMeter As Integer = 175
    Private Const DGV_PresetKWHr As Integer = 177
    Private Const DGV_RstOilh As Integer = 181
#End Region


    ''' <summary>
    ''' This field is a plain public ComboBox, not declared WithEvents. Handles clauses cannot
    ''' attach to it, so any handler would need AddHandler.
    ''' </summary>
    Public combo2 As ComboBox
    Public preheatOutput As Byte
    Public cutOffOutput As Byte
    Public dummyLoadOutput As Byte



#Region "Arrow Constants"
#End Region


#Region "Max Bytes Number Constants"
    ''' <summary>
    ''' ViewFaultsBytes is six bytes longer than FaultsPacketBytesNbre (66 − 60 = 6).
    ''' </summary>
    Public Const FaultsPacketBytesNbre As Integer = 60
    Public Const ViewFaultsBytes As Integer = 66

    ''' <summary>
    ''' Each of these indices equals the DGV constant of the same name above. RSP and DGV_PresetRSP
    ''' are both 0, STA and Starter are 2, and BOP and DGV_PresetBOP are both 35. Changing one
    ''' without the other breaks that match.
    ''' </summary>
    Private Const RSPPresetIndex As Integer = 0
    Private Const STAPresetIndex As Integer = 2
    Private Const BETPresetIndex As Integer = 3
    Private Const ATTPresetIndex As Integer = 4
    Private Const BYPPresetIndex As Integer = 5
    Private Const BOPPresetIndex As Integer = 35


#Region "ECU Slection Constants"
    ''' <summary>
    ''' Zero means no ECU selected, and the codes 1 to 3 are distinct ECU selections.
    ''' </summary>
    Private Const NoECU As Integer = 0
    Private Const StandardECU As Integer = 1
    Private Const VolvoECU As Integer = 2
    Private Const PerkinsECU As Integer = 3
#End Region


#Region "GSM and Line Modem Initialisation Strings"

    ''' <summary>
    ''' In standard Hayes syntax, E0 turns command echo off, Q0 enables result codes, and V0 makes
    ''' them single-digit numeric codes. &amp;C1 makes DCD follow the carrier, &amp;D0 ignores DTR,
    ''' +IPR=9600 fixes the serial rate, and +IFC=0,0 disables flow control.
    ''' </summary>
    Private Const LineModemInitialisingString As String = "ATE0L0M1N0Q0V0X4&C1&D0+IPR=9600;+IFC=0,0"
    ''' <summary>
    ''' Beyond the line-modem settings, S0=0 disables auto-answer, +CMGF=1 selects text-mode SMS,
    ''' +CMEE=1 requests numeric error reports, and +CMGD=1,4 deletes all stored messages. The three
    ''' GSM variants differ only at the end. String1 adds +CSNS=4, String2 adds +CICB=0 instead, and
    ''' String3 drops both commands and the message deletion.
    ''' </summary>
    Private Const GSMModemInitialisingString1 As String = "ATE0Q0V0&C1&D0S0=0+CNMI=2,1;+CBST=0,0,1;+IPR=9600;+IFC=0,0;+CMGF=1;+CMEE=1;+CSNS=4;+CMGD=1,4"
    Private Const GSMModemInitialisingString2 As String = "ATE0Q0V0&C1&D0S0=0+CNMI=2,1;+CBST=0,0,1;+IPR=9600;+IFC=0,0;+CMGF=1;+CMEE=1;+CICB=0;+CMGD=1,4"
    Private Const GSMModemInitialisingString3 As String = "ATE0Q0V0&C1&D0S0=0+CNMI=2,1;+CBST=0,0,1;+IPR=9600;+IFC=0,0;+CMGF=1;+CMEE=1"
    ''' <summary>
    ''' The phone number is appended to ATDT to tone-dial. A/ repeats the previous command line
    ''' without the AT prefix, and ATH0 hangs up.
    ''' </summary>
    Private Const DialString As String = "ATDT"
    Private Const RedialString As String = "A/"
    Private Const GoesOnHook As String = "ATH0"
    ''' <summary>
    ''' The Hayes escape sequence only switches from data mode to command mode when the modem sees a
    ''' guard time of silence before and after the three characters.
    ''' </summary>
    Private Const OnLineCommandMode As String = "+++"

    ''' <summary>
    ''' ASCII carriage return. It ends each AT command line, and it follows each numeric result code
    ''' when V0 is in effect.
    ''' </summary>
    Private Const CarriageReturn As Integer = 13
    ''' <summary>
    ''' With V0, each result arrives as an ASCII digit, so each constant is 48 plus the digit. For
    ''' example, '0' = 48 for OK and '7' = 48 + 7 = 55 for busy.
    ''' </summary>
    Private Const OK As Integer = 48                   'Signals a reply of 0 and "OK response" if using short form result. 
    Private Const Connect As Integer = 49              'Signals a reply of 1 and connects the two modems at the DTE rate if using short form result
    Private Const Nocarrier As Integer = 51            'Signals a reply of 3 and "No Carrier response" if using short form result. 
    Private Const ErrorReply As Integer = 52           'Signals a reply of 4 and "Error response" if using short form result. 
    Private Const NoDialTone As Integer = 54           'Signals a reply of 6 and "No dial tone response" if using short form result. 
    Private Const BusyTone As Integer = 55             'Signals a reply of 7 and "Busy tone response" if using short form result. 
#End Region

    ''' <summary>
    ''' These codes number the dial session in order. The session moves from idle through
    ''' initialisation, dialing and online data mode, then through escape to command mode, and ends
    ''' on hook at 10.
    ''' </summary>
    Private Const ModemIdle As Integer = 0
    Private Const StartModemInitialization As Integer = 1
    Private Const ModemInitSent As Integer = 2
    Private Const ModemInitialized As Integer = 3
    Private Const ModemDialingNbre As Integer = 4
    Private Const ModemNbreDialed As Integer = 5
    Private Const ModemOnlineDataMode As Integer = 6
    Private Const ModemGoesOffHook As Integer = 7
    Private Const ModemEscapeToCommandMode As Integer = 8
    Private Const ModemEscapeToCommandModeSent As Integer = 9
    Private Const ModemGoesOnHook As Integer = 10
#End Region



#Region "Interactivity Variables Region"
    Public U_V_Scrolling As Boolean
    Public G_V_Scrolling As Boolean
    Public RequestToSend As Boolean
    Public Sampling As Boolean

    Private UtilityLedBlink As Boolean
    Private GeneratorLedBlink As Boolean
    Private WaitingForSerialDetection As Boolean

    Private UpdatingFailed As Boolean
    Private UpdatingFailedAtFrameStart As Boolean
    Private MessageWasLost As Boolean
    Private ConAttemptAllowed As Boolean
    Public LoginSuccess As Boolean

    Private engine_running As Boolean
    Private Start_Warming As Boolean
    Private WarmingInProgress As Boolean
    Private ModemDisconnecting As Boolean

    Private ModemEchoEnabled As Boolean

#End Region


    Public GSMInitStringIndex As Byte


    Public ConnectionCanceled As Boolean
    Public OpenFaultLogWindow As Boolean
    Public requestingFaults As Boolean

#Region "Transmission variables Region"

    ''' <summary>
    ''' The array is declared without a size, so it stays Nothing until something allocates it.
    ''' Reading it before then throws a NullReferenceException.
    ''' </summary>
    Public Buffer() As Byte
    Public ma As Integer
    Public mi As Integer
    Public mou As Boolean
    Public mLength As Integer
    Public ByteCount As Integer
    ''' <summary>
    ''' Both delegate types take a received byte array. An instance of either can be passed to
    ''' Control.Invoke to run a handler on the form's UI thread.
    ''' </summary>
    Private Delegate Sub DetectMessageDelegate(ByVal Message() As Byte)
    Private Delegate Sub HiddenUdpDelegate(ByVal Message() As Byte)

    ''' <summary>
    ''' The CRC is held as separate high and low bytes. The received pair and the computed pair
    ''' (CRCLo, CRCHi) are kept in separate fields so the two can be compared byte by byte.
    ''' </summary>
    Private CRCHiReceived As Byte
    Private CRCLoReceived As Byte
    Public CRCLo As Byte
    Public CRCHi As Byte
    Public PasswordType As Byte
    ''' <summary>
    ''' In VB.NET a single As clause applies to every name in the list, so all three counters are
    ''' Byte. With overflow checking on, which is the VB default, incrementing one past 255 throws
    ''' an OverflowException instead of wrapping to 0.
    ''' </summary>
    Private Timer2_Counter_1, Timer2_Counter_2, Timer2_Counter_3 As Byte
    Private RetryCnt As Byte
    Private warming_cnt As Long
    ''' <summary>
    ''' All three names are Byte, limiting each index to the range 0–255.
    ''' </summary>
    Private ContGOutputIndex, ContUOutputIndex, CutOffOutputIndex As Byte
    Private ByteIndex, NbreOfInitBytes As Byte
    Private ExpectedMessageLength As Integer
    Private ExpectedResponseLength As Integer

    Private ModemCommStatus As Byte
    Private NbreOfDialAttempts As Byte
    Public NbreOfRecords As Byte
    Public NbreOfConnectedSurf As Byte
    Public ActiveUDPPort As Byte

    Public NbreOfFaults As Byte

    ''' <summary>
    ''' All five names share the As Integer, and each starts at 0. For ConnectionType, 0 matches
    ''' none of the connection constants 1–6.
    ''' </summary>
    Public GVoltageSelection, UVoltageSelection, DeviceType, ConnectionType, OperatingMode As Integer

#End Region


#Region "Readings Recording Variables Region"
    Private GVoltage_Pointer As Integer
    Private UVoltage_Pointer As Integer
    Private temp As Integer
    Public Sampling_Rate As Integer

    Private GPrevious_Voltage As Integer
    Private UPrevious_Voltage As Integer
    ''' <summary>
    ''' The previous frequencies and VDC use Double, while the previous voltages above are Integer.
    ''' Fractional voltage values are therefore truncated or rounded when they are stored.
    ''' </summary>
    Private GPrevious_Frequency As Double
    Private UPrevious_Frequency As Double
    Private Previous_VDC As Double
    Private longtemp As Double
    Private temporary As Double

#End Region


#Region "Readings Labeling variables Region"
#End Region


#Region "File Handling variables"
    ''' <summary>
    ''' Because System.IO is imported, the bare name Path inside this class now refers to this
    ''' String field. The framework's path helpers must be written as System.IO.Path.
    ''' </summary>
    Public Path As String
#End Region


    ''' <summary>
    ''' UdpClient and IPEndPoint come from System.Net.Sockets and System.Net. Both fields are
    ''' Nothing until they are assigned.
    ''' </summary>
    Public UDP_Port As UdpClient
    Public RemoteEndpoint As IPEndPoint

End Class
