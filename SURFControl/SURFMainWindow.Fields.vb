' Holds the shared state of the main form: pairs of values kept side by side, one column for each
' value of SurfVersion, plus buffers, flags and label tables. SurfVersion is read while the fields
' are initialized, so ParamMaxBytes and NormalDataBytes fix the sizes of the parameter and receive
' buffers when the form is constructed. The arrays sized 99 form parallel tables with one slot per
' index from 0 to 99. The constructor builds the designer controls after these fields exist, and
' Dispose releases the designer's component container before the base form.
Imports System.IO.Ports
Imports SURFControl.SURFModbus
Imports SURFControl.SURFDataTransfer
Imports System.Deployment.Application
Imports System.Math
Imports SURFControl.DBAccess
Imports SURFControl.SendSMSMessage
Imports System.Threading.Thread
Imports System.Security.Cryptography
Imports System.Security.Cryptography.SymmetricAlgorithm

Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form


#Const Email_Messages = False

    ''' <summary>
    ''' Public and writable, so any part of the form can read or replace this number before it is
    ''' used.
    ''' </summary>
    Public LocalPortNumber As Integer = 30302

    ''' <summary>
    ''' The 41 cells, numbered 1 to 41 across this block and the next, are separate
    ''' DataGridViewComboBoxCell instances. They are created during field initialization, before
    ''' InitializeComponent runs in the constructor.
    ''' </summary>
    Public ComboCell1 As New DataGridViewComboBoxCell
    Public ComboCell2 As New DataGridViewComboBoxCell
    Public ComboCell3 As New DataGridViewComboBoxCell
    Public ComboCell4 As New DataGridViewComboBoxCell
    Public ComboCell5 As New DataGridViewComboBoxCell
    Public ComboCell6 As New DataGridViewComboBoxCell
    Public ComboCell7 As New DataGridViewComboBoxCell
    Public ComboCell8 As New DataGridViewComboBoxCell
    Public ComboCell9 As New DataGridViewComboBoxCell
    Public ComboCell10 As New DataGridViewComboBoxCell
    Public ComboCell11 As New DataGridViewComboBoxCell
    Public ComboCell12 As New DataGridViewComboBoxCell
    Public ComboCell13 As New DataGridViewComboBoxCell
    Public ComboCell14 As New DataGridViewComboBoxCell
    Public ComboCell15 As New DataGridViewComboBoxCell
    Public ComboCell16 As New DataGridViewComboBoxCell
    Public ComboCell17 As New DataGridViewComboBoxCell
    Public ComboCell18 As New DataGridViewComboBoxCell
    Public ComboCell19 As New DataGridViewComboBoxCell
    Public ComboCell20 As New DataGridViewComboBoxCell
    Public ComboCell21 As New DataGridViewComboBoxCell
    Public ComboCell22 As New DataGridViewComboBoxCell
    Public ComboCell23 As New DataGridViewComboBoxCell
    Public ComboCell24 As New DataGridViewComboBoxCell
    Public ComboCell25 As New DataGridViewComboBoxCell
    Public ComboCell26 As New DataGridViewComboBoxCell


    ''' <summary>
    ''' The lower-case spelling does not cause a clash, because the numbers differ; Visual Basic
    ''' names are case-insensitive, so a ComboCell27 could not sit beside combocell27.
    ''' </summary>
    Public combocell27 As New DataGridViewComboBoxCell
    Public combocell28 As New DataGridViewComboBoxCell
    Public combocell29 As New DataGridViewComboBoxCell
    Public combocell30 As New DataGridViewComboBoxCell
    Public combocell31 As New DataGridViewComboBoxCell
    Public combocell32 As New DataGridViewComboBoxCell
    Public combocell33 As New DataGridViewComboBoxCell
    Public combocell34 As New DataGridViewComboBoxCell
    Public combocell35 As New DataGridViewComboBoxCell
    Public combocell36 As New DataGridViewComboBoxCell
    Public combocell37 As New DataGridViewComboBoxCell
    Public combocell38 As New DataGridViewComboBoxCell
    Public combocell39 As New DataGridViewComboBoxCell
    Public combocell40 As New DataGridViewComboBoxCell
    Public combocell41 As New DataGridViewComboBoxCell


    'variables initialization
    Public ErrorcodeIndex() As Object = {3, 2}
    ''' <summary>
    ''' Like ParamMaxBytes below, which is read as ParamMaxBytes(SurfVersion), each pair holds one
    ''' value per column, for example 4 in column 0 and 3 in column 1. Down this table the gap
    ''' between the columns grows from 1 to 3, then 5, then 7.
    ''' </summary>
    Public UtilityAnomaly() As Object = {4, 3}
    Public GeneratorAnomaly() As Object = {5, 4}

    Public UtilityStatusIndex() As Object = {6, 5}
    Public GenStatusIndex() As Object = {7, 6}

    Public ModeIndex() As Object = {8, 7}

    Public OilPressureIndex() As Object = {9, 8}
    Public EngineTempIndex() As Object = {10, 9}

    ''' <summary>
    ''' Within each voltage group the entries are 2 apart in both columns (13, 15, 17 and 10, 12,
    ''' 14), and the groups follow one another up to 35 and 32.
    ''' </summary>
    Public U_V_RN() As Object = {13, 10}
    Public U_V_SN() As Object = {15, 12}
    Public U_V_TN() As Object = {17, 14}

    Public U_V_RS() As Object = {19, 16}
    Public U_V_ST() As Object = {21, 18}
    Public U_V_TR() As Object = {23, 20}

    Public G_V_RN() As Object = {25, 22}
    Public G_V_SN() As Object = {27, 24}
    Public G_V_TN() As Object = {29, 26}

    Public G_V_RS() As Object = {31, 28}
    Public G_V_ST() As Object = {33, 30}
    Public G_V_TR() As Object = {35, 32}

    Public U_Freq_Index() As Object = {37, 34}
    Public G_Freq_Index() As Object = {39, 36}


    ''' <summary>
    ''' No entry lies between 41 and 49 in the first column, or between 38 and 46 in the second.
    ''' </summary>
    Public DCVoltIndex() As Object = {41, 38}
    Public RPMIndex() As Object = {49, 46}


    ' CAN messages
    Public LiterPerHrIndex() As Object = {51, 48}

    Public CANHrMeterHiIndex() As Object = {53, 50}
    Public LitersHiIndex() As Object = {55, 52}


    Public OilHrIndex() As Object = {57, 54}

    Public CANHrMeterLoIndex() As Object = {61, 58}
    Public LitersLoIndex() As Object = {63, 60}

    Public CANMinutesIndex() As Object = {65, 62}

    Public NbreOfSecondsIndex() As Object = {67, 64}

    Public PKwIndex() As Object = {69, 66}

    ''' <summary>
    ''' The current entries that follow are 4 apart in both columns (77, 81, 85 and 70, 74, 78).
    ''' </summary>
    Public HrmeterIndex() As Object = {73, 68}

    Public CurrentRIndex() As Object = {77, 70}
    Public CurrentSIndex() As Object = {81, 74}
    Public CurrentTIndex() As Object = {85, 78}

    Public KWHrIndex0() As Object = {89, 82}
    Public KWHrIndex1() As Object = {91, 84}


    Public PresetValueIndex() As Object = {93, 86}

    Public UtilityOverFreqIndex() As Object = {105, 98}
    Public UtilityUnderFreqIndex() As Object = {107, 100}

    Public UtilityOverVoltIndex() As Object = {109, 102}
    Public UtilityUnderVoltIndex() As Object = {111, 104}

    Public GeneratorOverFreqIndex() As Object = {113, 106}
    Public GeneratorUnderFreqIndex() As Object = {115, 108}

    Public GeneratorOverVoltIndex() As Object = {117, 110}
    Public GeneratorUnderVoltIndex() As Object = {119, 112}

    Public GeneratorOverLoadIndex() As Object = {123, 116}

    Public HiBatVoltIndex() As Object = {138, 131}
    Public LoBatVoltIndex() As Object = {140, 133}

    Public CoolantTypeIndex() As Object = {142, 135}

    Public OutputNamesIndex() As Object = {143, 136}

    Public RemoteTypeIndex() As Object = {149, 142}

    Public InputNamesIndex() As Object = {150, 143}

    Public ECUIndex() As Object = {156, 149}

    Public UserPassIndex() As Object = {160, 153}
    Public ClientPassIndex() As Object = {162, 155}

    Public SurfTypeIndex() As Object = {164, 157}
    ''' <summary>
    ''' For this group and the schedule fields down to ServerIpIndex, the second column is 255
    ''' rather than a value that keeps step with the first.
    ''' </summary>
    Public U_PHCIndex() As Object = {194, 255}
    Public G_PHCIndex() As Object = {195, 255}

    Public DateIndex() As Object = {196, 255}

    Public MonthIndex() As Object = {197, 255}
    Public YearIndex() As Object = {198, 255}

    Public HourIndex() As Object = {199, 255}
    Public MinutesIndex() As Object = {200, 255}
    Public AmPmIndex() As Object = {201, 255}

    Public ReadyHourIndex() As Object = {202, 255}
    Public ReadyMinutesIndex() As Object = {203, 255}
    Public ReadyAmPmIndex() As Object = {204, 255}

    Public StandByHourIndex() As Object = {205, 255}
    Public StandByMinutesIndex() As Object = {206, 255}
    Public StandByAmPmIndex() As Object = {207, 255}

    Public ReadyDaysIndex() As Object = {208, 255}

    Public WeeklyExerciseIndex() As Object = {209, 255}
    Public ExtraBytesIndex() As Object = {210, 255}
    Public ServerNameIndex() As Object = {223, 255}
    Public ServerIpIndex() As Object = {253, 255}

    ''' <summary>
    ''' These close the table. 261 and 191 are its largest values and stay below NormalDataBytes(0)
    ''' = 265 and NormalDataBytes(1) = 194.
    ''' </summary>
    Public InputsIndex() As Object = {257, 190}
    Public OutputsIndex() As Object = {261, 191}

    ''' <summary>
    ''' Up to PresetGateway each preset pair repeats one value in both columns, counting up from 0
    ''' in declaration order. Where a DGV_ constant appears, it fills both slots, just as the
    ''' literals do.
    ''' </summary>
    Public PresetRSP() As Object = {0, 0}
    Public PresetPRH() As Object = {1, 1}
    Public PresetStarter() As Object = {2, 2}
    Public presetbET() As Object = {3, 3}
    Public PresetAttempts() As Object = {4, 4}
    Public PresetByPD() As Object = {5, 5}
    Public PresetWarmingUp() As Object = {6, 6}
    Public PresetMRTD() As Object = {7, 7}
    Public PresetXFRD() As Object = {8, 8}
    Public PresetCoolngD() As Object = {9, 9}
    Public PresetCuttOffD() As Object = {10, 10}
    Public PresetCrF() As Object = {DGV_PresetCrF, DGV_PresetCrF}
    Public PresetUOF() As Object = {DGV_PresetUOF, DGV_PresetUOF}
    Public PresetUOFD() As Object = {13, 13}
    Public PresetUUF() As Object = {DGV_PresetUUF, DGV_PresetUUF}
    Public PresetUUFD() As Object = {DGV_PresetUUFD, DGV_PresetUUFD}
    Public PresetUOV() As Object = {16, 16}
    Public PresetUOVD() As Object = {DGV_PresetUOVD, DGV_PresetUOVD}
    Public PresetUUV() As Object = {DGV_PresetUUV, DGV_PresetUUV}
    Public PresetUUVD() As Object = {DGV_PresetUUVD, DGV_PresetUUVD}
    Public PresetGOF() As Object = {DGV_PresetGOF, DGV_PresetGOF}
    Public PresetGOFD() As Object = {DGV_PresetGOFD, DGV_PresetGOFD}
    Public PresetGUF() As Object = {DGV_PresetGUF, DGV_PresetGUF}
    Public PresetGUFD() As Object = {DGV_PresetGUFD, DGV_PresetGUFD}
    Public PresetGOV() As Object = {DGV_PresetGOV, DGV_PresetGOV}
    Public PresetGOVD() As Object = {DGV_PresetGOVD, DGV_PresetGOVD}
    Public PresetGUV() As Object = {DGV_PresetGUV, DGV_PresetGUV}
    Public PresetGUVD() As Object = {DGV_PresetGUVD, DGV_PresetGUVD}
    Public PresetCT() As Object = {DGV_PresetCT, DGV_PresetCT}
    Public PresetOLD() As Object = {30, 30}
    Public PresetOLDD() As Object = {31, 31}
    Public PresetDON() As Object = {32, 32}
    Public PresetDOD() As Object = {33, 33}
    Public PresetDOF() As Object = {34, 34}
    Public PresetBOP() As Object = {35, 35}
    Public PresetOPS() As Object = {DGV_PresetOPS, DGV_PresetOPS}
    Public PresetLOP() As Object = {DGV_PresetLOP, DGV_PresetLOP}
    Public PresetLOA() As Object = {DGV_PresetLOA, DGV_PresetLOA}
    Public PresetETS() As Object = {39, 39}
    Public PresetHTP() As Object = {40, 40}
    Public PresetHTA() As Object = {41, 41}
    Public PresetCHT() As Object = {DGV_PresetCHT, DGV_PresetCHT}
    Public PresetDCD() As Object = {DGV_PresetDCD, DGV_PresetDCD}
    Public PresetDSD() As Object = {DGV_PresetDSD, DGV_PresetDSD}
    Public PresetHiBat() As Object = {DGV_PresetHiBat, DGV_PresetHiBat}
    Public PresetHiBatD() As Object = {DGV_PresetHiBatD, DGV_PresetHiBatD}
    Public PresetLoBat() As Object = {DGV_PresetLoBat, DGV_PresetLoBat}
    Public PresetLoBatD() As Object = {48, 48}
    Public PresetLCL() As Object = {49, 49}
    Public PresetO1() As Object = {DGV_PresetO1, DGV_PresetO1}
    Public PresetO2() As Object = {51, 51}
    Public PresetO3() As Object = {52, 52}
    Public PresetO4() As Object = {DGV_PresetO4, DGV_PresetO4}
    Public PresetO5() As Object = {54, 54}
    Public PresetO6() As Object = {55, 55}
    Public PresetRC() As Object = {DGV_PresetRC, DGV_PresetRC}
    Public PresetI1() As Object = {DGV_PresetI1, DGV_PresetI1}
    Public PresetI2() As Object = {DGV_PresetI2, DGV_PresetI2}
    Public PresetI3() As Object = {DGV_PresetI3, DGV_PresetI3}
    Public PresetI4() As Object = {60, 60}
    Public PresetI5() As Object = {DGV_PresetI5, DGV_PresetI5}
    Public PresetRHR() As Object = {DGV_PresetRHR, DGV_PresetRHR}
    Public PresetECU() As Object = {DGV_PresetECU, DGV_PresetECU}
    Public PresetAPP() As Object = {DGV_PresetAPP, DGV_PresetAPP}
    Public PresetIDL() As Object = {DGV_PresetIDL, DGV_PresetIDL}
    Public PresetSPD() As Object = {66, 66}
    Public PresetUserPass() As Object = {DGV_PresetUserPass, DGV_PresetUserPass}
    Public PresetClientPass() As Object = {DGV_PresetClientPass, DGV_PresetClientPass}
    Public PresetSurfMode() As Object = {DGV_PresetSurfMode, DGV_PresetSurfMode}
    Public PresetModemType() As Object = {DGV_PresetModemType, DGV_PresetModemType}
    Public PresetPhoneNb() As Object = {DGV_PresetPhoneNb, DGV_PresetPhoneNb}
    Public PresetSiteID() As Object = {DGV_PresetSiteID, DGV_PresetSiteID}
    Public PresetDHCP() As Object = {DGV_PresetDHCP, DGV_PresetDHCP}
    Public PresetIPAddr() As Object = {DGV_PresetIPAddr, DGV_PresetIPAddr}
    Public PresetSubnetMask() As Object = {DGV_PresetSubnetMask, DGV_PresetSubnetMask}
    Public PresetGateway() As Object = {DGV_PresetGateway, DGV_PresetGateway}
    ''' <summary>
    ''' From here the columns part ways: the first keeps counting up to 166, while the second is
    ''' either 255 or a value from 101 to 106.
    ''' </summary>
    Public PresetU_PHC() As Object = {DGV_PresetU_PHC, 255}
    Public PresetG_PHC() As Object = {DGV_PresetG_PHC, 101}
    Public PresetDate() As Object = {DGV_PresetDate, 255}
    Public PresetMonth() As Object = {104, 255}
    Public PresetYear() As Object = {105, 255}
    Public PresetHour() As Object = {DGV_PresetHour, 255}
    Public PresetMinutes() As Object = {107, 255}
    Public PresetAmPm() As Object = {108, 255}

    Public PresetReadyHour() As Object = {DGV_PresetReadyHour, 255}
    Public PresetReadyMinutes() As Object = {DGV_PresetReadyMinutes, 255}
    Public PresetReadyAmPm() As Object = {111, 255}

    Public PresetStandByHour() As Object = {DGV_PresetStandByHour, 255}
    Public PresetStandByMinutes() As Object = {113, 255}
    Public PresetStandByAmPm() As Object = {114, 255}

    Public PresetReadyDays() As Object = {DGV_PresetReadyDays, 255}
    Public PresetWeeklyExercise() As Object = {116, 255}
    Public PresetExtraBytes() As Object = {117, 255}
    Public PresetServerName() As Object = {130, 255}
    Public PresetServerIp() As Object = {160, 255}
    ''' <summary>
    ''' PresetHourMeter equals max_preset_values, and PresetKWHr plus 4 gives ParamMaxBytes in each
    ''' column: 166 + 4 = 170 and 106 + 4 = 110.
    ''' </summary>
    Public PresetHourMeter() As Object = {164, 104}
    Public PresetKWHr() As Object = {166, 106}
    ''' <summary>
    ''' These two are the reverse of the rows above: 255 in the first column, with values only in
    ''' the second (102 and 103).
    ''' </summary>
    Public PresetAN1_AN2() As Object = {255, 102}
    Public PresetAN3_AN4() As Object = {255, 103}

    ''' <summary>
    ''' Field initializers run in declaration order, before the constructor body. The sizes below
    ''' therefore read SurfVersion as 0, and they do not change if SurfVersion is set later.
    ''' </summary>
    Public SurfVersion As Byte = 0
    Public GSMComboboxIndex() As Object = {1, 2}
    Public date1 As New CalendarCell
    Public readytime As New TimeCell
    Public standbytime As New TimeCell
    Public time1 As New TimeCell
    ''' <summary>
    ''' Equal to PresetHourMeter in both columns (164 and 104).
    ''' </summary>
    Public max_preset_values() As Object = {164, 104}
    ''' <summary>
    ''' ParamMaxBytes(0) = 170 sizes ParametersToUpdate and ByteToSend. In both columns
    ''' SetParametersBytes is ParamMaxBytes plus 4 (174 and 114).
    ''' </summary>
    Public ParamMaxBytes() As Object = {170, 110}

    ''' <summary>
    ''' NormalDataBytes(0) = 265 matches TempBuffer, whose upper bound 264 gives 265 bytes. Rec_Byte
    ''' uses 265 as its upper bound and so holds 266.
    ''' </summary>
    Public NormalDataBytes() As Object = {265, 194}
    Public SetParametersBytes() As Object = {174, 114}
    ''' <summary>
    ''' Starts True, before any frame has been handled.
    ''' </summary>
    Public frameComplete As Boolean = True

    ''' <summary>
    ''' This array and the other 100-slot tables share indices 0 to 99: WaitingForReply,
    ''' SurfsToConnect, SurfsToSample, RequestTimeOut, ConnectedSurfIndices, SURFNames and SURFIPs.
    ''' One index can address each of them.
    ''' </summary>
    Public CommunicationEstablished(99) As Boolean
    Public WaitingForReply(99) As Boolean
    ''' <summary>
    ''' The upper bound ParamMaxBytes(0) - 1 = 169 gives 170 flags, one per parameter counted in
    ''' ParamMaxBytes(0).
    ''' </summary>
    Public ParametersToUpdate(ParamMaxBytes(SurfVersion) - 1) As Boolean
    ''' <summary>
    ''' 27 flags (indices 0 to 26), the same range as ReadingNames.
    ''' </summary>
    Public ReadingsToSample(26) As Boolean
    Public SurfsToConnect(99) As Boolean
    Public SurfsToSample(99) As Boolean
    Public TempBuffer(264) As Byte

    ''' <summary>
    ''' 1000 bytes, indices 0 to 999.
    ''' </summary>
    Public mArray(999) As Byte

    ''' <summary>
    ''' Declared with Dim, so it is private to the form, yet every partial file of SURFMainWindow
    ''' shares it.
    ''' </summary>
    Dim ForceACRFS As Boolean

    ''' <summary>
    ''' Each table has 256 entries, so any Byte value from 0 to 255 is a valid index.
    ''' </summary>
    Public CRCHiSet(255), CRCLoSet(255) As Byte
    ''' <summary>
    ''' The upper bound 170 + 3 = 173 gives 174 bytes, equal to SetParametersBytes(0). ByteToSend_
    ''' has the same size.
    ''' </summary>
    Public ByteToSend(ParamMaxBytes(SurfVersion) + 3) As Byte
    Public ByteToSend_(ParamMaxBytes(SurfVersion) + 3) As Byte
    ''' <summary>
    ''' With 256 entries each, every first-column preset value above, including the 255 entries,
    ''' falls inside 0 to 255 here and in Preset_Values.
    ''' </summary>
    Public ModifiedParameters(255) As Byte
    Public Preset_Values(255) As Byte

    ''' <summary>
    ''' Four bytes, indices 0 to 3.
    ''' </summary>
    Public OtherSurfByteToSend(3) As Byte
    Public Rec_Byte(NormalDataBytes(SurfVersion)) As Byte
    ''' <summary>
    ''' 101 rows (0 to 100) of 266 bytes each, 26,866 bytes in all. Each row is as long as Rec_Byte.
    ''' </summary>
    Public Rec_Bytex(100, NormalDataBytes(SurfVersion)) As Byte
    ''' <summary>
    ''' Each counter is a Byte holding 0 to 255; under Visual Basic's default integer checks, adding
    ''' past 255 raises an OverflowException.
    ''' </summary>
    Public RequestTimeOut(99) As Byte

    Public ConnectedSurfIndices(99) As Byte
    ''' <summary>
    ''' 3001 bytes, indices 0 to 3000.
    ''' </summary>
    Public FaultData(3000) As Byte


    ''' <summary>
    ''' Three values, indices 0 to 2, one for each current entry in the index table.
    ''' </summary>
    Public Previous_Current(2) As Double
    Public arrayOfGSMInitString(2) As String
    ''' <summary>
    ''' Two rows (0 and 1) of 45 strings each.
    ''' </summary>
    Public Generator_Status(1, 44) As String

    Public Utility_Status(30) As String
    Public RCLabels(1) As String  ' Names for Remote start inputs 
    Public LCLLabels(1) As String
    ''' <summary>
    ''' 26 descriptions, indices 0 to 25.
    ''' </summary>
    Public ErrorCodeDescription(25) As String
    ''' <summary>
    ''' OutputLabels holds 14 names and InputLabels 8, indices starting at 0.
    ''' </summary>
    Public OutputLabels(13) As String
    Public InputLabels(7) As String

    ''' <summary>
    ''' Sized like Rec_Bytex's first dimension, so a name exists for each row
    ''' there.
    ''' </summary>
    Public FName(100) As String 'first names of analogic inputs
    Public ReadingNames(26) As String 'Utility and generator readings names
    ''' <summary>
    ''' 51 strings, indices 0 to 50.
    ''' </summary>
    Public Letters(50) As String
    Public SURFNames(99) As String
    Public SURFIPs(99) As String

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base form is disposed even if disposing the component container
        ' throws.
        Try
            ' components is Nothing when the designer added no components, and it is only disposed
            ' on an explicit Dispose (disposing True), not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
