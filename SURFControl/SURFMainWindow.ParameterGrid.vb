' Builds the form's parameter table in DataGridView1, with one row per device setting: a short
' code, a description, and a default value in the third column. PopulateDataGrid clears the grid
' and then adds rows strictly in index order. Plain value rows come from one shared object array.
' Prebuilt rows carry one of the form's combo-box cell fields in column 2. Date and time rows have
' their value cell swapped in after insertion, one row holds a button, and hidden rows keep later
' indices equal to the DGV_ constants. A final pass locks the first two columns, caps the typed
' length of every text value cell, and only then calls AlternateRowColor, once the full row set
' exists.
Partial Public Class SURFMainWindow
    Inherits System.Windows.Forms.Form

#Region "************************************** Methods *********************************************"
#Region "************************************** PopulateDataGrid *********************************************"

    ''' <summary>
    ''' Rebuilds the whole table on each call. The closing loop reads Cells(0) to Cells(2) of every
    ''' index up to 181, so the insert sequence must end with at least 182 rows of three cells each,
    ''' or that loop throws. Counting the inserts in order gives exactly 182, with the oil-hour
    ''' button row last at 181.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim I1 As Integer
        ' Each prebuilt row gets its own DataGridViewRow object because a row can sit in only one
        ' grid position; inserting a row object that already belongs to the grid makes Rows.Insert
        ' throw.
        Dim Row As New DataGridViewRow

        Dim Row1 As New DataGridViewRow
        Dim Row2 As New DataGridViewRow
        Dim Row3 As New DataGridViewRow
        Dim Row4 As New DataGridViewRow
        Dim Row5 As New DataGridViewRow
        Dim Row6 As New DataGridViewRow
        Dim Row7 As New DataGridViewRow
        Dim Row8 As New DataGridViewRow
        Dim Row9 As New DataGridViewRow
        Dim Row10 As New DataGridViewRow
        Dim Row11 As New DataGridViewRow
        Dim Row12 As New DataGridViewRow
        Dim Row13 As New DataGridViewRow
        Dim Row14 As New DataGridViewRow
        Dim Row15 As New DataGridViewRow
        Dim Row16 As New DataGridViewRow
        Dim Row17 As New DataGridViewRow
        Dim Row18 As New DataGridViewRow
        Dim Row19 As New DataGridViewRow
        Dim Row20 As New DataGridViewRow
        Dim Row21 As New DataGridViewRow
        Dim Row22 As New DataGridViewRow
        Dim Row23 As New DataGridViewRow
        Dim Row24 As New DataGridViewRow
        Dim Row25 As New DataGridViewRow
        Dim Row26 As New DataGridViewRow
        Dim Row27 As New DataGridViewRow
        Dim Row28 As New DataGridViewRow
        Dim Row29 As New DataGridViewRow
        Dim Row30 As New DataGridViewRow
        Dim Row31 As New DataGridViewRow
        Dim Row32 As New DataGridViewRow
        Dim Row33 As New DataGridViewRow
        Dim Row34 As New DataGridViewRow
        Dim Row35 As New DataGridViewRow
        Dim Row36 As New DataGridViewRow
        Dim Row37 As New DataGridViewRow

        ' Fresh text cells for columns 0 and 1 of the prebuilt rows. A cell can belong to only one
        ' row, so every prebuilt row consumes two of them.
        Dim bt1 As New DataGridViewTextBoxCell
        Dim bt2 As New DataGridViewTextBoxCell
        Dim bt3 As New DataGridViewTextBoxCell
        Dim bt4 As New DataGridViewTextBoxCell
        Dim bt5 As New DataGridViewTextBoxCell
        Dim bt6 As New DataGridViewTextBoxCell
        Dim bt7 As New DataGridViewTextBoxCell
        Dim bt8 As New DataGridViewTextBoxCell
        Dim bt9 As New DataGridViewTextBoxCell
        Dim bt10 As New DataGridViewTextBoxCell
        Dim bt11 As New DataGridViewTextBoxCell
        Dim bt12 As New DataGridViewTextBoxCell
        Dim bt13 As New DataGridViewTextBoxCell
        Dim bt14 As New DataGridViewTextBoxCell
        Dim bt15 As New DataGridViewTextBoxCell
        Dim bt16 As New DataGridViewTextBoxCell
        Dim bt17 As New DataGridViewTextBoxCell
        Dim bt18 As New DataGridViewTextBoxCell
        Dim bt19 As New DataGridViewTextBoxCell
        Dim bt20 As New DataGridViewTextBoxCell
        Dim bt21 As New DataGridViewTextBoxCell
        Dim bt22 As New DataGridViewTextBoxCell
        Dim bt23 As New DataGridViewTextBoxCell
        Dim bt24 As New DataGridViewTextBoxCell
        Dim bt25 As New DataGridViewTextBoxCell
        Dim bt26 As New DataGridViewTextBoxCell
        Dim bt27 As New DataGridViewTextBoxCell
        Dim bt28 As New DataGridViewTextBoxCell
        Dim bt29 As New DataGridViewTextBoxCell
        Dim bt30 As New DataGridViewTextBoxCell
        Dim bt31 As New DataGridViewTextBoxCell
        Dim bt32 As New DataGridViewTextBoxCell
        Dim bt33 As New DataGridViewTextBoxCell
        Dim bt34 As New DataGridViewTextBoxCell
        Dim bt35 As New DataGridViewTextBoxCell
        Dim bt36 As New DataGridViewTextBoxCell
        Dim bt37 As New DataGridViewTextBoxCell
        Dim bt38 As New DataGridViewTextBoxCell
        Dim bt39 As New DataGridViewTextBoxCell
        Dim bt40 As New DataGridViewTextBoxCell
        Dim bt41 As New DataGridViewTextBoxCell
        Dim bt42 As New DataGridViewTextBoxCell
        Dim bt43 As New DataGridViewTextBoxCell
        Dim bt44 As New DataGridViewTextBoxCell
        Dim bt45 As New DataGridViewTextBoxCell
        Dim bt46 As New DataGridViewTextBoxCell
        Dim bt47 As New DataGridViewTextBoxCell
        Dim bt48 As New DataGridViewTextBoxCell
        Dim bt49 As New DataGridViewTextBoxCell
        Dim bt50 As New DataGridViewTextBoxCell
        Dim bt51 As New DataGridViewTextBoxCell
        Dim bt52 As New DataGridViewTextBoxCell
        Dim bt53 As New DataGridViewTextBoxCell
        Dim bt54 As New DataGridViewTextBoxCell
        Dim bt55 As New DataGridViewTextBoxCell
        Dim bt56 As New DataGridViewTextBoxCell
        Dim bt57 As New DataGridViewTextBoxCell
        Dim bt58 As New DataGridViewTextBoxCell
        Dim bt59 As New DataGridViewTextBoxCell
        Dim bt60 As New DataGridViewTextBoxCell
        Dim bt61 As New DataGridViewTextBoxCell
        Dim bt62 As New DataGridViewTextBoxCell
        Dim bt63 As New DataGridViewTextBoxCell
        Dim bt64 As New DataGridViewTextBoxCell
        Dim bt65 As New DataGridViewTextBoxCell
        Dim bt66 As New DataGridViewTextBoxCell
        Dim bt67 As New DataGridViewTextBoxCell
        Dim bt68 As New DataGridViewTextBoxCell
        Dim bt69 As New DataGridViewTextBoxCell
        Dim bt70 As New DataGridViewTextBoxCell
        Dim bt71 As New DataGridViewTextBoxCell
        Dim bt72 As New DataGridViewTextBoxCell
        Dim bt73 As New DataGridViewTextBoxCell
        Dim bt74 As New DataGridViewTextBoxCell
        Dim bt75 As New DataGridViewTextBoxCell
        Dim bt76 As New DataGridViewTextBoxCell

        ' The only button cell. It becomes column 2 of the oil-hour row, which is why the closing
        ' loop leaves DGV_RstOilh out of its text-box cast.
        Dim btn1 As New DataGridViewButtonCell

        ' Clearing sets the row count to zero, so the first insert at DGV_PresetRSP can only
        ' succeed at 0. ReadOnly is opened for the whole grid here and narrowed per cell in the
        ' closing loop.
        DataGridView1.Rows().Clear()
        DataGridView1.ReadOnly = False

        ' Shared value array for every plain row: element 0 is the code, 1 the description, 2 the
        ' default. It is overwritten before each visible insert and left untouched before hidden
        ' ones, so each hidden row carries a copy of the visible row just above it.
        Dim NewDefPreset(3) As Object

        NewDefPreset(0) = "RSP"
        NewDefPreset(1) = "Response delay (s)"
        NewDefPreset(2) = 5
        ' Rows.Insert throws when the index is past the current row count, and shifts later rows
        ' when it is below it. Each index here, named or literal, must therefore equal the number
        ' of rows already added. Rows without a constant of their own use a literal index, which
        ' holds only while the constants keep their values.
        DataGridView1.Rows().Insert(DGV_PresetRSP, NewDefPreset)
        NewDefPreset(0) = "PRH"
        NewDefPreset(1) = "Preheat delay (s) "
        NewDefPreset(2) = 0
        DataGridView1.Rows().Insert(DGV_PresetPRH, NewDefPreset)

        NewDefPreset(0) = "STA"
        NewDefPreset(1) = "Starter Time (s)"
        NewDefPreset(2) = 5
        DataGridView1.Rows.Insert(DGV_PresetStarter, NewDefPreset)

        NewDefPreset(0) = "bET"
        NewDefPreset(1) = "Time between trials (s)"
        NewDefPreset(2) = 12
        DataGridView1.Rows.Insert(DGV_PresetbET, NewDefPreset)

        NewDefPreset(0) = "ATT"
        NewDefPreset(1) = "Number of attempts"
        NewDefPreset(2) = 3
        DataGridView1.Rows.Insert(DGV_PresetAttempts, NewDefPreset)

        NewDefPreset(0) = "bYP"
        NewDefPreset(1) = "Fault Bypass Delay (s)"
        NewDefPreset(2) = 15
        DataGridView1.Rows.Insert(DGV_PresetByPD, NewDefPreset)

        NewDefPreset(0) = "WuP"
        NewDefPreset(1) = "Warm-Up delay (s)"
        NewDefPreset(2) = 10
        DataGridView1.Rows.Insert(DGV_PresetWarmingUp, NewDefPreset)

        NewDefPreset(0) = "MRT"
        NewDefPreset(1) = "Mains Restoration Delay (s)"
        NewDefPreset(2) = 10
        DataGridView1.Rows.Insert(DGV_PresetMRTD, NewDefPreset)

        NewDefPreset(0) = "XFR"
        NewDefPreset(1) = "Transfer dead time (s)"
        NewDefPreset(2) = 0
        DataGridView1.Rows.Insert(DGV_PresetXFRD, NewDefPreset)


        NewDefPreset(0) = "CoL"
        NewDefPreset(1) = "Cooling delay (s)"
        NewDefPreset(2) = 30
        DataGridView1.Rows.Insert(DGV_PresetCoolngD, NewDefPreset)

        NewDefPreset(0) = "Cut"
        NewDefPreset(1) = "Cut-off delay (s)"
        NewDefPreset(2) = 10
        DataGridView1.Rows.Insert(DGV_PresetCuttOffD, NewDefPreset)
        NewDefPreset(0) = "CrF"
        NewDefPreset(1) = "Crank Disconnect Frequency Hz"
        NewDefPreset(2) = 15
        DataGridView1.Rows.Insert(DGV_PresetCrF, NewDefPreset)

        NewDefPreset(0) = "UoF"
        NewDefPreset(1) = "Utility OverFrequency"
        NewDefPreset(2) = 55
        DataGridView1.Rows.Insert(DGV_PresetUOF, NewDefPreset)

        NewDefPreset(0) = "UoFd"
        NewDefPreset(1) = "Utility OverFrequency delay (s)"
        NewDefPreset(2) = 2
        DataGridView1.Rows().Insert(DGV_PresetUOFD, NewDefPreset)

        NewDefPreset(0) = "UuF"
        NewDefPreset(1) = "Utility UnderFrequency"
        NewDefPreset(2) = 45
        DataGridView1.Rows().Insert(DGV_PresetUUF, NewDefPreset)

        NewDefPreset(0) = "UuFd"
        NewDefPreset(1) = "Utility UnderFrequency delay (s)"
        NewDefPreset(2) = 5
        DataGridView1.Rows().Insert(DGV_PresetUUFD, NewDefPreset)

        NewDefPreset(0) = "UoV"
        NewDefPreset(1) = "Utility OverVoltage"
        NewDefPreset(2) = 240
        DataGridView1.Rows().Insert(DGV_PresetUOV, NewDefPreset)

        NewDefPreset(0) = "UoVd"
        NewDefPreset(1) = "Utility OverVoltage delay (s)"
        NewDefPreset(2) = 3
        DataGridView1.Rows().Insert(DGV_PresetUOVD, NewDefPreset)

        NewDefPreset(0) = "UuV"
        NewDefPreset(1) = "Utility UnderVoltage"
        NewDefPreset(2) = 200
        DataGridView1.Rows().Insert(DGV_PresetUUV, NewDefPreset)

        NewDefPreset(0) = "UuVd"
        NewDefPreset(1) = "Utility UnderVoltage delay (s)"
        NewDefPreset(2) = 5
        DataGridView1.Rows().Insert(DGV_PresetUUVD, NewDefPreset)

        NewDefPreset(0) = "GoF"
        NewDefPreset(1) = "Genset OverFrequency"
        NewDefPreset(2) = 55
        DataGridView1.Rows().Insert(DGV_PresetGOF, NewDefPreset)

        NewDefPreset(0) = "GoFd"
        NewDefPreset(1) = "Genset OverFrequency delay (s)"
        NewDefPreset(2) = 2
        DataGridView1.Rows().Insert(DGV_PresetGOFD, NewDefPreset)

        NewDefPreset(0) = "GuF"
        NewDefPreset(1) = "Genset UnderFrequency"
        NewDefPreset(2) = 45
        DataGridView1.Rows().Insert(DGV_PresetGUF, NewDefPreset)

        NewDefPreset(0) = "GuFd"
        NewDefPreset(1) = "Genset UnderFrequency delay (s)"
        NewDefPreset(2) = 5
        DataGridView1.Rows().Insert(DGV_PresetGUFD, NewDefPreset)

        NewDefPreset(0) = "GoV"
        NewDefPreset(1) = "Genset OverVoltage"
        NewDefPreset(2) = 240
        DataGridView1.Rows().Insert(DGV_PresetGOV, NewDefPreset)

        NewDefPreset(0) = "GoVd"
        NewDefPreset(1) = "Genset OverVoltage delay (s)"
        NewDefPreset(2) = 3
        DataGridView1.Rows().Insert(DGV_PresetGOVD, NewDefPreset)

        NewDefPreset(0) = "GuV"
        NewDefPreset(1) = "Genset UnderVoltage"
        NewDefPreset(2) = 200
        DataGridView1.Rows().Insert(DGV_PresetGUV, NewDefPreset)

        NewDefPreset(0) = "GuVd"
        NewDefPreset(1) = "Genset UnderVoltage delay (s)"
        NewDefPreset(2) = 5
        DataGridView1.Rows().Insert(DGV_PresetGUVD, NewDefPreset)

        NewDefPreset(0) = "CT"
        NewDefPreset(1) = "Current Transformer /5"
        NewDefPreset(2) = 100
        DataGridView1.Rows().Insert(DGV_PresetCT, NewDefPreset)

        ' Hidden spacer at 29. RSP through CT make 29 rows, 0 to 28, so 29 is the current count.
        ' Because NewDefPreset was not changed, the spacer repeats the CT code, text and 100.
        DataGridView1.Rows().Insert(29, NewDefPreset)
        DataGridView1.Rows(29).Visible = False

        NewDefPreset(0) = "oLd"
        NewDefPreset(1) = "OverLoad %"
        NewDefPreset(2) = 90
        ' Counting on from the spacer, oLd lands at 30, oLdd at 31, the three dummy-load rows at
        ' 32 to 34, and boP at 35.
        DataGridView1.Rows().Insert(DGV_PresetOLD, NewDefPreset)

        NewDefPreset(0) = "oLdd"
        NewDefPreset(1) = "OverLoad Delay (s)"
        NewDefPreset(2) = 10
        DataGridView1.Rows().Insert(DGV_PresetOLDD, NewDefPreset)

        NewDefPreset(0) = "doN"
        NewDefPreset(1) = "Dummy Load Engage Setpoint %"
        NewDefPreset(2) = 10
        DataGridView1.Rows().Insert(DGV_PresetDON, NewDefPreset)

        NewDefPreset(0) = "dod"
        NewDefPreset(1) = "Dummy Load Engage Delay (s)"
        NewDefPreset(2) = 30
        DataGridView1.Rows().Insert(DGV_PresetDOD, NewDefPreset)

        NewDefPreset(0) = "doF"
        NewDefPreset(1) = "Dummy Load Disengage Setpoint %"
        NewDefPreset(2) = 17
        DataGridView1.Rows().Insert(DGV_PresetDOF, NewDefPreset)

        NewDefPreset(0) = "boP"
        NewDefPreset(1) = "Bypass Oil Pressure"
        NewDefPreset(2) = 1
        DataGridView1.Rows().Insert(DGV_PresetBOP, NewDefPreset)

        ' First prebuilt row. Its three cells are added by hand so that column 2 can be a combo
        ' box cell rather than the cell a value-array insert would create.
        bt1.Value = "oPS"

        Row.Cells.Add(bt1)
        bt2.Value = "Oil Pressure Sensor Type"
        Row.Cells.Add(bt2)
        ' AddRange appends to the field's item list. Value is then set to one of those items,
        ' because a combo box cell whose value is not in its list raises the grid's DataError
        ' event when drawn.
        With ComboCell1.Items
            .AddRange(New Object() {"VDO-10b", "VDO-5b", "Murphy"})
        End With
        ComboCell1.Value = ComboCell1.Items(0)
        Row.Cells.Add(ComboCell1)


        ' DGV_PresetOPS must be 36, directly after boP at 35, with LoP and LoA following at 37 and
        ' 38, so that the ETS row lands at DGV_PresetETS, 39.
        DataGridView1.Rows.Insert(DGV_PresetOPS, Row)


        ' With OPS at 36, LoP and LoA take 37 and 38. Both start at 0 and fall under the
        ' 3-character cap later.
        NewDefPreset(0) = "LoP"
        NewDefPreset(1) = "Low Oil Pressure Prealarm"
        NewDefPreset(2) = 0
        DataGridView1.Rows.Insert(DGV_PresetLoP, NewDefPreset)
        NewDefPreset(0) = "LoA"
        NewDefPreset(1) = "Low Oil Pressure Alarm"
        NewDefPreset(2) = 0
        DataGridView1.Rows.Insert(DGV_PresetLoA, NewDefPreset)

        bt3.Value = "ETS"

        Row1.Cells.Add(bt3)
        bt4.Value = "Engine Temperature Sensor Type"
        Row1.Cells.Add(bt4)
        With ComboCell2.Items
            .AddRange(New Object() {"VDO-1", "VDO-2", "Murphy", "PT100"})
        End With
        ComboCell2.Value = ComboCell2.Items(0)
        Row1.Cells.Add(ComboCell2)
        ' ETS at 39 is the second combo row the closing loop must skip by its own constant.
        DataGridView1.Rows.Insert(DGV_PresetETS, Row1)


        NewDefPreset(0) = "HTP"
        NewDefPreset(1) = "High Temperature Prealarm"
        NewDefPreset(2) = 0
        ' HTP and HTA take 40 and 41 and are capped at three typed characters.
        DataGridView1.Rows().Insert(DGV_PresetHTP, NewDefPreset)

        NewDefPreset(0) = "HTA"
        NewDefPreset(1) = "High Temperature Alarm"
        NewDefPreset(2) = 0
        DataGridView1.Rows().Insert(DGV_PresetHTA, NewDefPreset)

        bt5.Value = "CHT"

        Row2.Cells.Add(bt5)
        bt6.Value = "Cooling After High Temperature"
        Row2.Cells.Add(bt6)
        With ComboCell3.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        ' This No/Yes row starts on Items(1), "Yes"; every other No/Yes row in this method starts
        ' on item 0, "No".
        ComboCell3.Value = ComboCell3.Items(1)
        Row2.Cells.Add(ComboCell3)
        DataGridView1.Rows.Insert(DGV_PresetCHT, Row2)

        NewDefPreset(0) = "dcd"
        NewDefPreset(1) = "Dynamo Crank Disconnect"
        NewDefPreset(2) = 10
        ' dcd at 43 and dSd at 44 are among the rows the closing loop limits to two characters.
        DataGridView1.Rows().Insert(DGV_PresetDCD, NewDefPreset)

        NewDefPreset(0) = "dSd"
        NewDefPreset(1) = "Dynamo Shutdown "
        NewDefPreset(2) = 10
        DataGridView1.Rows().Insert(DGV_PresetDSD, NewDefPreset)


        NewDefPreset(0) = "Hib"
        NewDefPreset(1) = "High Battery Voltage (V)"
        NewDefPreset(2) = 30
        ' Battery rows run from Hib at 45 to Lbd at 48. Hbd and Lbd are delays but are not in the
        ' 2-character list, so they get the 3-character cap.
        DataGridView1.Rows().Insert(DGV_PresetHiBat, NewDefPreset)

        NewDefPreset(0) = "Hbd"
        NewDefPreset(1) = "High Battery Voltage delay (s)"
        NewDefPreset(2) = 3
        DataGridView1.Rows().Insert(DGV_PresetHiBatD, NewDefPreset)

        NewDefPreset(0) = "Lob"
        NewDefPreset(1) = "Low Battery Voltage (V)"
        NewDefPreset(2) = 8
        DataGridView1.Rows().Insert(DGV_PresetLoBat, NewDefPreset)

        NewDefPreset(0) = "Lbd"
        NewDefPreset(1) = "Low Battery Delay (s)"
        NewDefPreset(2) = 2
        DataGridView1.Rows().Insert(DGV_PresetLoBatD, NewDefPreset)

        ' LcL at 49 opens a run of thirteen consecutive combo rows, through I5 at 61, that the
        ' closing loop skips as one range (DGV_PresetLCL to DGV_PresetI5). A text row placed
        ' inside that range would get no length cap.
        bt7.Value = "LcL"

        Row3.Cells.Add(bt7)
        bt8.Value = "Low Coolant Level"
        Row3.Cells.Add(bt8)
        With ComboCell4.Items
            .AddRange(New Object() {"Nc", "No"})
        End With
        ComboCell4.Value = ComboCell4.Items(0)
        Row3.Cells.Add(ComboCell4)
        DataGridView1.Rows.Insert(DGV_PresetLCL, Row3)

        bt9.Value = "O1"

        Row4.Cells.Add(bt9)
        bt10.Value = "Output 1"
        Row4.Cells.Add(bt10)
        With ComboCell5.Items
            .AddRange(New Object() {"N/A", "Preheat", "Starter", "EValve", "Cont-U", "Cont-G", "Alarm", "Cut-off", "Prealarm", "Cont-G2", "Dummy Load", "Over Load", "Start Fail", "Auto Mode"})
        End With
        ' The six output rows share one 14-item list, and each default picks a different index.
        ' Items 2, 3, 4, 5, 6 and 8 give O1 to O6 Starter, EValve, Cont-U, Cont-G, Alarm and
        ' Prealarm; Cut-off at 7 is passed over.
        ComboCell5.Value = ComboCell5.Items(2)
        Row4.Cells.Add(ComboCell5)
        DataGridView1.Rows.Insert(DGV_PresetO1, Row4)

        bt11.Value = "O2"

        Row5.Cells.Add(bt11)
        bt12.Value = "Output 2"
        Row5.Cells.Add(bt12)
        With ComboCell6.Items
            .AddRange(New Object() {"N/A", "Preheat", "Starter", "EValve", "Cont-U", "Cont-G", "Alarm", "Cut-off", "Prealarm", "Cont-G2", "Dummy Load", "Over Load", "Start Fail", "Auto Mode"})
        End With
        ComboCell6.Value = ComboCell6.Items(3)
        Row5.Cells.Add(ComboCell6)
        DataGridView1.Rows.Insert(DGV_PresetO2, Row5)

        bt13.Value = "O3"

        Row6.Cells.Add(bt13)
        bt14.Value = "Output 3"
        Row6.Cells.Add(bt14)
        With ComboCell7.Items
            .AddRange(New Object() {"N/A", "Preheat", "Starter", "EValve", "Cont-U", "Cont-G", "Alarm", "Cut-off", "Prealarm", "Cont-G2", "Dummy Load", "Over Load", "Start Fail", "Auto Mode"})
        End With
        ComboCell7.Value = ComboCell7.Items(4)

        Row6.Cells.Add(ComboCell7)
        DataGridView1.Rows.Insert(DGV_PresetO3, Row6)

        bt15.Value = "O4"

        Row7.Cells.Add(bt15)
        bt16.Value = "Output 4"
        Row7.Cells.Add(bt16)
        With ComboCell8.Items
            .AddRange(New Object() {"N/A", "Preheat", "Starter", "EValve", "Cont-U", "Cont-G", "Alarm", "Cut-off", "Prealarm", "Cont-G2", "Dummy Load", "Over Load", "Start Fail", "Auto Mode"})
        End With
        ComboCell8.Value = ComboCell8.Items(5)
        Row7.Cells.Add(ComboCell8)
        DataGridView1.Rows().Insert(DGV_PresetO4, Row7)

        bt17.Value = "O5"

        Row8.Cells.Add(bt17)
        bt18.Value = "Output 5"
        Row8.Cells.Add(bt18)
        With ComboCell9.Items
            .AddRange(New Object() {"N/A", "Preheat", "Starter", "EValve", "Cont-U", "Cont-G", "Alarm", "Cut-off", "Prealarm", "Cont-G2", "Dummy Load", "Over Load", "Start Fail", "Auto Mode"})
        End With
        ComboCell9.Value = ComboCell9.Items(6)
        Row8.Cells.Add(ComboCell9)
        DataGridView1.Rows().Insert(DGV_PresetO5, Row8)

        bt19.Value = "O6"

        Row20.Cells.Add(bt19)
        bt20.Value = "Output 6"
        Row20.Cells.Add(bt20)
        With ComboCell10.Items
            .AddRange(New Object() {"N/A", "Preheat", "Starter", "EValve", "Cont-U", "Cont-G", "Alarm", "Cut-off", "Prealarm", "Cont-G2", "Dummy Load", "Over Load", "Start Fail", "Auto Mode"})
        End With
        ComboCell10.Value = ComboCell10.Items(8)
        Row20.Cells.Add(ComboCell10)
        DataGridView1.Rows.Insert(DGV_PresetO6, Row20)

        bt21.Value = "RC"

        Row21.Cells.Add(bt21)
        bt22.Value = "Remote Control "
        Row21.Cells.Add(bt22)
        With ComboCell11.Items
            .AddRange(New Object() {"Genset Ready", "Simulate Utility Present"})
        End With
        ComboCell11.Value = ComboCell11.Items(0)
        Row21.Cells.Add(ComboCell11)
        ' RC at 56 sits inside the LcL-to-I5 range, so it is skipped with the output and input
        ' rows.
        DataGridView1.Rows.Insert(DGV_PresetRC, Row21)

        bt23.Value = "I1"

        Row22.Cells.Add(bt23)
        bt24.Value = "Input 1"
        Row22.Cells.Add(bt24)
        With ComboCell12.Items
            .AddRange(New Object() {"N/A", "Oil Pressure", "Engine Temperature", "Oil Temperature", "Low Fuel Level No", "Low Fuel Level Nc", "Lamp Test"})
        End With
        ' The five input rows share a 7-item list. Defaults 1, 2, 3, 4 and 6 give Oil Pressure,
        ' Engine Temperature, Oil Temperature, Low Fuel Level No and Lamp Test; Low Fuel Level Nc
        ' at 5 is passed over.
        ComboCell12.Value = ComboCell12.Items(1)
        Row22.Cells.Add(ComboCell12)
        DataGridView1.Rows.Insert(DGV_PresetI1, Row22)

        bt25.Value = "I2"

        Row23.Cells.Add(bt25)
        bt26.Value = "Input 2"
        Row23.Cells.Add(bt26)
        With ComboCell13.Items
            .AddRange(New Object() {"N/A", "Oil Pressure", "Engine Temperature", "Oil Temperature", "Low Fuel Level No", "Low Fuel Level Nc", "Lamp Test"})
        End With
        ComboCell13.Value = ComboCell13.Items(2)
        Row23.Cells.Add(ComboCell13)
        DataGridView1.Rows.Insert(DGV_PresetI2, Row23)

        bt27.Value = "I3"

        Row24.Cells.Add(bt27)
        bt28.Value = "Input 3"
        Row24.Cells.Add(bt28)
        With ComboCell14.Items
            .AddRange(New Object() {"N/A", "Oil Pressure", "Engine Temperature", "Oil Temperature", "Low Fuel Level No", "Low Fuel Level Nc", "Lamp Test"})
        End With
        ComboCell14.Value = ComboCell14.Items(3)
        Row24.Cells.Add(ComboCell14)
        DataGridView1.Rows.Insert(DGV_PresetI3, Row24)

        bt29.Value = "I4"

        Row25.Cells.Add(bt29)
        bt30.Value = "Input 4"
        Row25.Cells.Add(bt30)
        With ComboCell15.Items
            .AddRange(New Object() {"N/A", "Oil Pressure", "Engine Temperature", "Oil Temperature", "Low Fuel Level No", "Low Fuel Level Nc", "Lamp Test"})
        End With
        ComboCell15.Value = ComboCell15.Items(4)
        Row25.Cells.Add(ComboCell15)
        DataGridView1.Rows.Insert(DGV_PresetI4, Row25)

        bt31.Value = "I5"

        Row26.Cells.Add(bt31)
        bt32.Value = "Input 5"
        Row26.Cells.Add(bt32)
        With ComboCell16.Items
            .AddRange(New Object() {"N/A", "Oil Pressure", "Engine Temperature", "Oil Temperature", "Low Fuel Level No", "Low Fuel Level Nc", "Lamp Test"})
        End With
        ComboCell16.Value = ComboCell16.Items(6)
        Row26.Cells.Add(ComboCell16)
        DataGridView1.Rows.Insert(DGV_PresetI5, Row26)

        NewDefPreset(0) = "RHR"
        NewDefPreset(1) = "Run Hour "
        NewDefPreset(2) = 0
        ' RHR at 62 follows I5 at 61, so it lies just outside the skipped combo range and gets the
        ' 3-character cap.
        DataGridView1.Rows().Insert(DGV_PresetRHR, NewDefPreset)
        bt33.Value = "ECU"

        Row27.Cells.Add(bt33)
        bt34.Value = "Engine Control Unit Type"
        Row27.Cells.Add(bt34)
        With ComboCell17.Items
            .AddRange(New Object() {"No", "Standard", "Volvo", "Perkins"})
        End With
        ComboCell17.Value = ComboCell17.Items(0)
        Row27.Cells.Add(ComboCell17)
        ' ECU at 63 is skipped in the closing loop by its own constant.
        DataGridView1.Rows.Insert(DGV_PresetECU, Row27)

        NewDefPreset(0) = "APP"
        NewDefPreset(1) = "Accelerator Pedal Position"
        NewDefPreset(2) = 50
        ' APP at 64 and IDL at 65 are both capped at two characters. APP's default 50 fits that
        ' limit.
        DataGridView1.Rows().Insert(DGV_PresetAPP, NewDefPreset)

        NewDefPreset(0) = "IDL"
        NewDefPreset(1) = "Idle Speed Delay"
        NewDefPreset(2) = 0
        DataGridView1.Rows().Insert(DGV_PresetIDL, NewDefPreset)

        bt39.Value = "SPD"

        Row11.Cells.Add(bt39)
        bt40.Value = "Speed Selection"
        Row11.Cells.Add(bt40)
        With ComboCell21.Items
            .AddRange(New Object() {"Primary", "Secondary"})
        End With
        ComboCell21.Value = ComboCell21.Items(0)
        Row11.Cells.Add(ComboCell21)

        ' DGV_PresetSPD (66) lands after APP at 64 and IDL at 65; the same row is excluded from
        ' the text-box cast in the final loop.
        DataGridView1.Rows.Insert(DGV_PresetSPD, Row11)


        NewDefPreset(0) = "UPW"
        NewDefPreset(1) = "User Password"
        NewDefPreset(2) = 0
        ' UPW at 67. The hidden row at 68 repeats the "UPW" code and the value 0.
        DataGridView1.Rows().Insert(DGV_PresetUserPass, NewDefPreset)
        DataGridView1.Rows().Insert(68, NewDefPreset)
        DataGridView1.Rows(68).Visible = False


        NewDefPreset(0) = "CPW"
        NewDefPreset(1) = "Client Password"
        NewDefPreset(2) = 0

        ' CPW at 69, with a hidden copy at 70, so SRF lands at 71.
        DataGridView1.Rows().Insert(DGV_PresetClientPass, NewDefPreset)
        DataGridView1.Rows().Insert(70, NewDefPreset)
        DataGridView1.Rows(70).Visible = False

        bt46.Value = "SRF"

        Row15.Cells.Add(bt46)
        bt47.Value = "Surf Type"
        Row15.Cells.Add(bt47)
        With ComboCell20.Items
            .AddRange(New Object() {"AMF", "AST", "AMF ES", "AST ES"})
        End With
        ComboCell20.Value = ComboCell20.Items(0)
        Row15.Cells.Add(ComboCell20)
        ' Surf type defaults to item 0, "AMF". The row is skipped in the closing loop through
        ' DGV_PresetSurfMode.
        DataGridView1.Rows.Insert(DGV_PresetSurfMode, Row15)


        bt35.Value = "Mod"

        Row9.Cells.Add(bt35)
        bt36.Value = "Modem Type"
        Row9.Cells.Add(bt36)
        With ComboCell18.Items
            .AddRange(New Object() {"No", "GSM Modem"})
        End With
        ComboCell18.Value = ComboCell18.Items(0)
        Row9.Cells.Add(ComboCell18)
        ' Modem type at 72, followed directly by the phone number row at 73.
        DataGridView1.Rows().Insert(DGV_PresetModemType, Row9)

        NewDefPreset(0) = "PHONE"
        NewDefPreset(1) = "Phone Number"
        NewDefPreset(2) = 0
        DataGridView1.Rows().Insert(DGV_PresetPhoneNb, NewDefPreset)

        ' Eight hidden rows, 74 to 81, each inserted at the current count. Together with PHONE the
        ' block spans nine rows, and SITEId lands at 82.
        DataGridView1.Rows().Insert(74, NewDefPreset)
        DataGridView1.Rows().Insert(75, NewDefPreset)
        DataGridView1.Rows().Insert(76, NewDefPreset)

        DataGridView1.Rows().Insert(77, NewDefPreset)
        DataGridView1.Rows().Insert(78, NewDefPreset)
        DataGridView1.Rows().Insert(79, NewDefPreset)
        DataGridView1.Rows().Insert(80, NewDefPreset)
        DataGridView1.Rows().Insert(81, NewDefPreset)

        ' Visibility is set only after all eight rows exist, because Rows(n) throws for an index
        ' not yet inserted.
        DataGridView1.Rows(74).Visible = False
        DataGridView1.Rows(75).Visible = False
        DataGridView1.Rows(76).Visible = False
        DataGridView1.Rows(77).Visible = False
        DataGridView1.Rows(78).Visible = False
        DataGridView1.Rows(79).Visible = False
        DataGridView1.Rows(80).Visible = False
        DataGridView1.Rows(81).Visible = False

        NewDefPreset(0) = "SITEId"
        NewDefPreset(1) = "Site identification"
        NewDefPreset(2) = 0
        ' SITEId at 82 plus hidden rows 83 to 87 make a 6-row block. Its value cell is capped at
        ' six characters.
        DataGridView1.Rows().Insert(DGV_PresetSiteID, NewDefPreset)

        DataGridView1.Rows().Insert(83, NewDefPreset)
        DataGridView1.Rows().Insert(84, NewDefPreset)
        DataGridView1.Rows().Insert(85, NewDefPreset)
        DataGridView1.Rows().Insert(86, NewDefPreset)
        DataGridView1.Rows().Insert(87, NewDefPreset)

        DataGridView1.Rows(83).Visible = False
        DataGridView1.Rows(84).Visible = False
        DataGridView1.Rows(85).Visible = False
        DataGridView1.Rows(86).Visible = False
        DataGridView1.Rows(87).Visible = False

        bt37.Value = "DHC"

        Row12.Cells.Add(bt37)
        bt38.Value = "DHCP enable"
        Row12.Cells.Add(bt38)
        With ComboCell19.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        ComboCell19.Value = ComboCell19.Items(0)
        Row12.Cells.Add(ComboCell19)
        ' DHC at 88 holds a combo cell and is excluded from the text-box cast.
        DataGridView1.Rows().Insert(DGV_PresetDHCP, Row12)


        NewDefPreset(0) = "IP AdR"
        NewDefPreset(1) = "IP Address"
        NewDefPreset(2) = 0
        ' IP address at 89 with hidden rows 90 to 92. The 15-character cap fits a dotted-quad
        ' address such as 255.255.255.255.
        DataGridView1.Rows().Insert(DGV_PresetIPAddr, NewDefPreset)

        DataGridView1.Rows().Insert(90, NewDefPreset)
        DataGridView1.Rows().Insert(91, NewDefPreset)
        DataGridView1.Rows().Insert(92, NewDefPreset)
        DataGridView1.Rows(90).Visible = False
        DataGridView1.Rows(91).Visible = False
        DataGridView1.Rows(92).Visible = False


        NewDefPreset(0) = "SUbNET"
        NewDefPreset(1) = "Subnet Mask"
        NewDefPreset(2) = 0
        ' Subnet mask at 93 with hidden rows 94 to 96, following the same 4-row pattern as the IP
        ' address.
        DataGridView1.Rows().Insert(DGV_PresetSubnetMask, NewDefPreset)

        DataGridView1.Rows().Insert(94, NewDefPreset)
        DataGridView1.Rows().Insert(95, NewDefPreset)
        DataGridView1.Rows().Insert(96, NewDefPreset)
        DataGridView1.Rows(94).Visible = False
        DataGridView1.Rows(95).Visible = False
        DataGridView1.Rows(96).Visible = False


        NewDefPreset(0) = "GATEWY"
        NewDefPreset(1) = "Default Gateway"
        NewDefPreset(2) = 0
        ' Gateway at 97 with hidden rows 98 to 100. The next two combo rows, U_PHC and G_PHC, take
        ' 101 and 102.
        DataGridView1.Rows().Insert(DGV_PresetGateway, NewDefPreset)

        DataGridView1.Rows().Insert(98, NewDefPreset)
        DataGridView1.Rows().Insert(99, NewDefPreset)
        DataGridView1.Rows().Insert(100, NewDefPreset)
        DataGridView1.Rows(98).Visible = False
        DataGridView1.Rows(99).Visible = False
        DataGridView1.Rows(100).Visible = False

        bt41.Value = "U_PHC"

        Row16.Cells.Add(bt41)
        bt42.Value = "Utility Phase Connection Type"
        Row16.Cells.Add(bt42)
        With ComboCell22.Items
            .AddRange(New Object() {"3 Phase", "1 Phase"})
        End With
        ComboCell22.Value = ComboCell22.Items(0)
        Row16.Cells.Add(ComboCell22)
        DataGridView1.Rows.Insert(DGV_PresetU_PHC, Row16)

        bt43.Value = "G_PHC"

        Row17.Cells.Add(bt43)
        bt44.Value = "Genset Phase Connection Type"
        Row17.Cells.Add(bt44)
        With ComboCell23.Items
            .AddRange(New Object() {"3 Phase", "1 Phase"})
        End With
        ComboCell23.Value = ComboCell23.Items(0)
        Row17.Cells.Add(ComboCell23)
        DataGridView1.Rows.Insert(DGV_PresetG_PHC, Row17)

        NewDefPreset(0) = "Date"
        NewDefPreset(1) = "Adjust Date"
        ' date1 is loaded with the current moment first, so the inserted row's column 2 starts
        ' with that value before its cell is replaced.
        date1.Value = Date.Now()
        NewDefPreset(2) = date1.Value
        DataGridView1.Rows().Insert(DGV_PresetDate, NewDefPreset)
        ' The grid indexer takes column then row. This swaps the cell in column 2 of the
        ' just-inserted row for the date1 cell object, which works only after the Insert has
        ' created that row.
        DataGridView1(2, DGV_PresetDate) = date1

        ' The start value is DGV_PresetPRH, so the number of hidden rows follows that constant.
        ' With it at 1, rows go in at Date+1 and Date+2, and Time must sit at Date+3. These rows
        ' keep the column's ordinary cell, not date1, and fall inside the Date-to-WeeklyExercise
        ' range the closing loop skips.
        For I1 = DGV_PresetPRH To 2
            DataGridView1.Rows().Insert(DGV_PresetDate + I1, NewDefPreset)
            DataGridView1.Rows(DGV_PresetDate + I1).Visible = False
        Next

        NewDefPreset(0) = "Time"
        NewDefPreset(1) = "Adjust Time"
        time1.Value = Date.Now()
        NewDefPreset(2) = time1.Value
        DataGridView1.Rows().Insert(DGV_PresetHour, NewDefPreset)
        ' Same pattern as the date row: insert first, then replace column 2 with the time1 cell.
        ' Two hidden rows follow under the same loop bounds.
        DataGridView1(2, DGV_PresetHour) = time1
        For I1 = DGV_PresetPRH To 2
            DataGridView1.Rows().Insert(DGV_PresetHour + I1, NewDefPreset)
            DataGridView1.Rows(DGV_PresetHour + I1).Visible = False
        Next

        bt45.Value = "Ready Time"

        Row10.Cells.Add(bt45)
        bt50.Value = "Ready All Time"
        Row10.Cells.Add(bt50)
        With combocell37.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell37.Value = combocell37.Items(0)
        Row10.Cells.Add(combocell37)
        ' The code text "Ready Time" is also used by the next row, so only the index constants
        ' tell the two rows apart.
        DataGridView1.Rows().Insert(DGV_PresetReadyHour, Row10)


        NewDefPreset(0) = "Ready Time"
        NewDefPreset(1) = "Adjust Ready Time"
        readytime.Value = Date.Now()
        NewDefPreset(2) = readytime.Value
        DataGridView1.Rows().Insert(DGV_PresetReadyMinutes, NewDefPreset)
        DataGridView1(2, DGV_PresetReadyMinutes) = readytime
        ' The upper bound is 1 here, not 2, so the ready-minutes block spans two rows where the
        ' date, time and standby blocks span three.
        For I1 = DGV_PresetPRH To 1
            DataGridView1.Rows().Insert(DGV_PresetReadyMinutes + I1, NewDefPreset)
            DataGridView1.Rows(DGV_PresetReadyMinutes + I1).Visible = False
        Next

        NewDefPreset(0) = "Standby Time"
        NewDefPreset(1) = "Adjust Standby Time"
        standbytime.Value = Date.Now()
        NewDefPreset(2) = standbytime.Value
        DataGridView1.Rows().Insert(DGV_PresetStandByHour, NewDefPreset)
        ' Standby time follows the date pattern: the cell is swapped after insertion, then up to
        ' two hidden rows are added.
        DataGridView1(2, DGV_PresetStandByHour) = standbytime
        For I1 = DGV_PresetPRH To 2
            DataGridView1.Rows().Insert(DGV_PresetStandByHour + I1, NewDefPreset)
            DataGridView1.Rows(DGV_PresetStandByHour + I1).Visible = False
        Next

        bt48.Value = "RdyDay"

        Row13.Cells.Add(bt48)
        bt49.Value = "Ready All Days"
        Row13.Cells.Add(bt49)
        With ComboCell26.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        ComboCell26.Value = ComboCell26.Items(0)
        Row13.Cells.Add(ComboCell26)
        ' All eight ready-day rows share the code "RdyDay" in column 0. Each is identified only by
        ' its DGV_PresetReady constant, and each starts on "No".
        DataGridView1.Rows().Insert(DGV_PresetReadyDays, Row13)

        bt51.Value = "RdyDay"

        Row14.Cells.Add(bt51)
        bt52.Value = "Ready On Sunday"
        Row14.Cells.Add(bt52)
        With combocell27.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell27.Value = combocell27.Items(0)
        Row14.Cells.Add(combocell27)

        DataGridView1.Rows.Insert(DGV_PresetReadySunday, Row14)

        bt57.Value = "RdyDay"

        Row18.Cells.Add(bt57)
        bt58.Value = "Ready On Monday"
        Row18.Cells.Add(bt58)
        With combocell28.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell28.Value = combocell28.Items(0)
        Row18.Cells.Add(combocell28)

        DataGridView1.Rows.Insert(DGV_PresetReadyMonday, Row18)

        bt59.Value = "RdyDay"

        Row19.Cells.Add(bt59)
        bt60.Value = "Ready On Tuesday"
        Row19.Cells.Add(bt60)
        With combocell29.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell29.Value = combocell29.Items(0)
        Row19.Cells.Add(combocell29)

        DataGridView1.Rows.Insert(DGV_PresetReadyTuesday, Row19)

        bt61.Value = "RdyDay"

        Row28.Cells.Add(bt61)
        bt62.Value = "Ready On Wednesday"
        Row28.Cells.Add(bt62)
        With combocell30.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell30.Value = combocell30.Items(0)
        Row28.Cells.Add(combocell30)

        DataGridView1.Rows.Insert(DGV_PresetReadyWednesday, Row28)

        bt63.Value = "RdyDay"

        Row29.Cells.Add(bt63)
        bt64.Value = "Ready On Thursday"
        Row29.Cells.Add(bt64)
        With combocell31.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell31.Value = combocell31.Items(0)
        Row29.Cells.Add(combocell31)

        DataGridView1.Rows.Insert(DGV_PresetReadyThursday, Row29)

        bt65.Value = "RdyDay"

        Row32.Cells.Add(bt65)
        bt66.Value = "Ready On Friday"
        Row32.Cells.Add(bt66)
        With combocell32.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell32.Value = combocell32.Items(0)
        Row32.Cells.Add(combocell32)

        DataGridView1.Rows.Insert(DGV_PresetReadyFriday, Row32)

        bt67.Value = "RdyDay"

        Row33.Cells.Add(bt67)
        bt68.Value = "Ready On Saturday"
        Row33.Cells.Add(bt68)
        With combocell33.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell33.Value = combocell33.Items(0)
        Row33.Cells.Add(combocell33)

        DataGridView1.Rows.Insert(DGV_PresetReadySaturday, Row33)

        bt69.Value = "WEX"

        Row34.Cells.Add(bt69)
        bt70.Value = "Weekly Exercice"
        Row34.Cells.Add(bt70)
        With combocell34.Items
            .AddRange(New Object() {"No", "Yes"})
        End With
        combocell34.Value = combocell34.Items(0)
        Row34.Cells.Add(combocell34)

        ' WEX closes the Date-to-WeeklyExercise range that the closing loop skips. Counting from
        ' U_PHC at 101, it lands at 123.
        DataGridView1.Rows.Insert(DGV_PresetWeeklyExercise, Row34)
        ' With an Integer second argument this overload inserts 13 blank template rows rather than
        ' one row holding 13. The loop hides offsets 0 to 12, a range that matches the 13 rows
        ' only while DGV_PresetRSP is 0.
        DataGridView1.Rows.Insert(DGV_PresetExtraBytes, 13)
        For I1 = DGV_PresetRSP To 12
            DataGridView1.Rows(DGV_PresetExtraBytes + I1).Visible = False
        Next


        NewDefPreset(0) = "S-NAME"
        NewDefPreset(1) = "Server Name"
        NewDefPreset(2) = 0
        ' Server name is one visible row plus the hidden rows from the next loop. That makes 30
        ' rows, which matches its 30-character cap.
        DataGridView1.Rows().Insert(DGV_PresetServerName, NewDefPreset)

        ' As with the date loops, the first offset comes from DGV_PresetPRH. With it at 1 and
        ' ServerName at 137, the hidden rows fill 138 to 166, which puts ServerIp at 167 and the
        ' literal 168 right after it.
        For I1 = DGV_PresetPRH To 29
            DataGridView1.Rows().Insert(DGV_PresetServerName + I1, NewDefPreset)

            DataGridView1.Rows(DGV_PresetServerName + I1).Visible = False
        Next


        NewDefPreset(0) = "S-IP"
        NewDefPreset(1) = "Server IP"
        NewDefPreset(2) = 0
        DataGridView1.Rows().Insert(DGV_PresetServerIp, NewDefPreset)

        ' Server IP uses the same 4-row block as the network address rows and the same
        ' 15-character cap.
        DataGridView1.Rows().Insert(168, NewDefPreset)
        DataGridView1.Rows().Insert(169, NewDefPreset)
        DataGridView1.Rows().Insert(170, NewDefPreset)
        DataGridView1.Rows(168).Visible = False
        DataGridView1.Rows(169).Visible = False
        DataGridView1.Rows(170).Visible = False

        bt53.Value = "AI1"

        Row30.Cells.Add(bt53)
        bt54.Value = "Analog Input 1"
        Row30.Cells.Add(bt54)
        With combocell38.Items
            .AddRange(New Object() {"N/A", "Oil Pressure"})
        End With
        combocell38.Value = combocell38.Items(0)
        Row30.Cells.Add(combocell38)
        ' The four analog-input rows, 171 to 174, are consecutive and skipped as one range
        ' (DGV_Preset_AN1 to DGV_Preset_AN4). Inserting a text row between them would leave it
        ' uncapped.
        DataGridView1.Rows().Insert(DGV_Preset_AN1, Row30)


        bt55.Value = "AI2"

        Row31.Cells.Add(bt55)
        bt56.Value = "Analog Input 2"
        Row31.Cells.Add(bt56)
        With combocell39.Items
            .AddRange(New Object() {"N/A", "Engine Temperature"})
        End With
        combocell39.Value = combocell39.Items(0)
        Row31.Cells.Add(combocell39)

        DataGridView1.Rows.Insert(DGV_Preset_AN2, Row31)


        bt71.Value = "AI3"

        Row35.Cells.Add(bt71)
        bt72.Value = "Analog Input 3"
        Row35.Cells.Add(bt72)
        With combocell40.Items
            .AddRange(New Object() {"N/A", "Oil Pressure"})
        End With
        combocell40.Value = combocell40.Items(0)
        Row35.Cells.Add(combocell40)

        DataGridView1.Rows.Insert(DGV_Preset_AN3, Row35)

        bt73.Value = "AI4"

        Row36.Cells.Add(bt73)
        bt74.Value = "Analog Input 4"
        Row36.Cells.Add(bt74)
        With combocell41.Items
            .AddRange(New Object() {"N/A", "Engine Temperature"})
        End With
        combocell41.Value = combocell41.Items(0)
        Row36.Cells.Add(combocell41)

        DataGridView1.Rows.Insert(DGV_Preset_AN4, Row36)


        NewDefPreset(0) = "HR.Mod"
        NewDefPreset(1) = "Hour meter modification"
        NewDefPreset(2) = 0
        ' Hour meter at 175 with one hidden row at 176. Its value cell is capped at five
        ' characters.
        DataGridView1.Rows().Insert(DGV_PresetHourMeter, NewDefPreset)

        DataGridView1.Rows().Insert(176, NewDefPreset)
        DataGridView1.Rows(176).Visible = False

        NewDefPreset(0) = "KWh.Mod"
        NewDefPreset(1) = "KW hour modification"
        NewDefPreset(2) = 0
        ' KWh at 177 with hidden rows 178 to 180 and a six-character cap. This brings the count to
        ' 181, the index of the last row.
        DataGridView1.Rows().Insert(DGV_PresetKWHr, NewDefPreset)

        DataGridView1.Rows().Insert(178, NewDefPreset)
        DataGridView1.Rows().Insert(179, NewDefPreset)
        DataGridView1.Rows().Insert(180, NewDefPreset)
        DataGridView1.Rows(178).Visible = False
        DataGridView1.Rows(179).Visible = False
        DataGridView1.Rows(180).Visible = False


        bt75.Value = "OIL Hr"

        Row37.Cells.Add(bt75)
        ' In this row column 1 holds the number 0, not a description. The closing loop locks
        ' column 1, so that value cannot be typed over in the grid.
        bt76.Value = 0
        Row37.Cells.Add(bt76)
        btn1.Value = "Reset Oil Hour"
        Row37.Cells.Add(btn1)
        ' Last row, at 181, matching the upper bound of the closing loop.
        DataGridView1.Rows().Insert(DGV_RstOilh, Row37)

        ' Every row, hidden or not, gets columns 0 and 1 locked and column 2 editable. Combo, date
        ' and button cells stay editable this way too.
        For I1 = DGV_PresetRSP To 181
            DataGridView1.Rows(I1).Cells(0).ReadOnly = True
            DataGridView1.Rows(I1).Cells(1).ReadOnly = True
            DataGridView1.Rows(I1).Cells(2).ReadOnly = False
            ' This guard leaves out every row whose column 2 is a combo, date/time or button cell,
            ' because the CType below throws InvalidCastException on those. Any new non-text row
            ' must be added here or fall inside one of the skipped ranges.
            If I1 <> DGV_PresetOPS And I1 <> DGV_PresetETS _
               And I1 <> DGV_PresetCHT And (I1 < DGV_PresetLCL Or I1 > DGV_PresetI5) _
               And I1 <> DGV_PresetECU And I1 <> DGV_PresetSPD And I1 <> DGV_PresetSurfMode _
               And I1 <> DGV_PresetModemType And I1 <> DGV_PresetDHCP _
               And I1 <> DGV_PresetU_PHC And I1 <> DGV_PresetG_PHC _
               And (I1 < DGV_PresetDate Or I1 > DGV_PresetWeeklyExercise) _
               And (I1 < DGV_Preset_AN1 Or I1 > DGV_Preset_AN4) _
               And I1 <> DGV_RstOilh Then

                ' The timer delays listed here, plus dcd, dSd, APP and IDL, allow two typed
                ' characters. UoFd's default 2 and APP's 50 fit, while a value such as 100 could
                ' not be entered.
                If I1 = DGV_PresetUOFD Or I1 = DGV_PresetUUFD Or I1 = DGV_PresetUOVD _
                Or I1 = DGV_PresetUUVD Or I1 = DGV_PresetGOFD _
                Or I1 = DGV_PresetGUFD Or I1 = DGV_PresetGOVD Or I1 = DGV_PresetGUVD _
                Or I1 = DGV_PresetOLDD _
                Or I1 = DGV_PresetDCD _
                Or I1 = DGV_PresetDSD Or I1 = DGV_PresetAPP Or I1 = DGV_PresetIDL Then
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 2
                ElseIf I1 = DGV_PresetCT Then
                    ' CT allows four characters. Its default 100 uses three.
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 4
                ElseIf I1 = DGV_PresetBOP Then
                    ' Bypass oil pressure allows a single character, matching its default 1.
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 1
                ElseIf I1 = DGV_PresetPhoneNb Then
                    ' Phone number allows 18 characters, spread over a block of nine rows.
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 18
                ElseIf I1 = DGV_PresetSiteID Then
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 6
                ElseIf I1 = DGV_PresetServerName Then
                    ' Server name allows 30 characters, one for each row of its 30-row block.
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 30

                ElseIf I1 = DGV_PresetIPAddr Or I1 = DGV_PresetSubnetMask _
                    Or I1 = DGV_PresetGateway Or I1 = DGV_PresetServerIp Then
                    ' The four address rows share the 15-character limit of a dotted-quad address.
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 15

                ElseIf I1 = DGV_PresetHourMeter Then
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 5
                ElseIf I1 = DGV_PresetKWHr Then
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 6
                ElseIf I1 < DGV_PresetDate Or I1 > DGV_PresetWeeklyExercise Then
                    CType(DataGridView1.Rows(I1).Cells(2), DataGridViewTextBoxCell).MaxInputLength = 3
                End If
            End If
        Next

        ' Called only after every row exists and visibility is set, so it works on the complete,
        ' final row set.
        AlternateRowColor()

    End Sub


#End Region
#End Region
End Class
