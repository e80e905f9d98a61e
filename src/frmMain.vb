' Main window of a Windows Forms client that reads and writes a panel over Modbus TCP, using the
' address in My.Settings.panelIPAddress and port 8000. On load it opens a connection, reads the
' production lists, axis positions, extension quotes and control bits into the shared gm arrays,
' and fills a 20-row grid from them. If that connection succeeds, it starts a worker thread
' running mainLoop, which opens its own connection. mainLoop then repeats a cycle about every
' three seconds: it sends grid edits, rereads the panel, reacts to control bits, logs report rows
' and refreshes alarms. The UI methods run through synchronous Invoke calls, so they and the
' worker take turns on the gm arrays.
Imports System.Threading
Imports System.Configuration

Public Class frmMain
	''' <summary>
	''' Worker thread running mainLoop; it is created only when the load-time connection succeeds.
	''' </summary>
	Private mThread As Thread
	''' <summary>
	''' Connection used on the UI thread, both at load and by panelUpdate's writes; mainLoop uses a
	''' separate instance.
	''' </summary>
	Private mMTCP As New clsModbusTCP
	'****************************************************************************************
	Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
		frmAbout.Show()
	End Sub

	Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		' Bounds of -1 make these empty arrays until a read replaces them.
		Dim L_UIntArray(-1) As UInt16
		Dim L_BoolArray(-1) As Boolean
		'-----------------------------
		LogString("Program started", True)
		'------------------------------
		Dim Config As Configuration
		Dim userConfig As Configuration
		Dim userRoamingConfig As Configuration
		'================================================================
		With DataGridView1
			.Columns(0).HeaderCell.Value = Resources.GetValue(Resources.ResourceName.TipoPizza_00)
			.Columns(1).HeaderCell.Value = Resources.GetValue(Resources.ResourceName.TipoPizza_01)
		End With
		'------------
		sbStatusBar.Items("lblComm").Text = Resources.GetValue(Resources.ResourceName.lblComm)
		sbStatusBar.Items("lblMess").Text = Resources.GetValue(Resources.ResourceName.lblMess)
		'---------------------------------------------------------
		SP.dataFilesPath = "C:\DATA"
		If Not System.IO.Directory.Exists(SP.dataFilesPath) Then System.IO.Directory.CreateDirectory(SP.dataFilesPath)
		'-----------------------------
		SP.ALRFIleName = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".it_IT.alr"
		SP.ALRFIleName = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".en_GB.alr"
		' Alarm definitions are loaded from the .en_GB.alr file next to the executable, because
		' that assignment is the one still in effect here.
		ALARMS.initAlarms(SP.ALRFIleName)
		'==============================================
		Config = System.Configuration.ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
		userConfig = System.Configuration.ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoaming)
		userRoamingConfig = System.Configuration.ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)
		LogString("ConfigurationUserLevel.None - " & Config.FilePath, True)
		LogString("ConfigurationUserLevel.PerUserRoaming - " & userConfig.FilePath, True)
		LogString("ConfigurationUserLevel.PerUserRoamingAndLocal - " & userRoamingConfig.FilePath, True)
		'---------------------------------------
		mMTCP.initTCPConnection(My.Settings.panelIPAddress, 8000, 1)
		mMTCP.Connect()
		LogString(mMTCP.getMessage, True)
		'--------------------------------------------
		If mMTCP.ServerState = clsModbusTCP.commStatus.commConnected Then
			'--------------------------------------
			L_UIntArray = mMTCP.holdRegistersSyncRead(PRODUCTIONLISTADDRESS, 40)
			If Not (IsDBNull(L_UIntArray)) Then
				' With 40 registers read, Length / 2 gives 20, so each list gets indices 0 to 19.
				' The large list takes registers from offset 0 and the small list from offset
				' PRODUCTIONLISTROWS.
				ReDim Preserve gmSMALLProductionList(CInt(L_UIntArray.Length / 2) - 1)
				ReDim Preserve gmLARGEProductionList(CInt(L_UIntArray.Length / 2) - 1)
				Array.Copy(L_UIntArray, 0, gmLARGEProductionList, 0, gmLARGEProductionList.Length)
				Array.Copy(L_UIntArray, PRODUCTIONLISTROWS, gmSMALLProductionList, 0, gmSMALLProductionList.Length)
			End If
			'-----------------------
			L_UIntArray = Nothing
			L_UIntArray = mMTCP.holdRegistersSyncRead(AXISQUOTESADDRESS, 2)
			If Not (IsDBNull(L_UIntArray)) Then
				gmORIZONTALAxisPos = L_UIntArray(0)
				gmVERTICALAxisPos = L_UIntArray(1)
			End If
			'-----------------------
			L_UIntArray = Nothing
			L_UIntArray = mMTCP.holdRegistersSyncRead(EXSTENSIONQUOTESADDRESS, 22)
			If Not (IsDBNull(L_UIntArray)) Then
				' 22 registers split into two arrays of 11 (indices 0 to 10), taken from offsets 0
				' and EXTENSIONQUOTES.
				ReDim Preserve gmLARGEExtensionQuotes(CInt(L_UIntArray.Length / 2) - 1)
				ReDim Preserve gmSMALLExtensionQuotes(CInt(L_UIntArray.Length / 2) - 1)
				Array.Copy(L_UIntArray, 0, gmLARGEExtensionQuotes, 0, gmLARGEExtensionQuotes.Length)
				Array.Copy(L_UIntArray, EXTENSIONQUOTES, gmSMALLExtensionQuotes, 0, gmSMALLExtensionQuotes.Length)
			End If
			'-----------------------
			L_BoolArray = Nothing
			L_BoolArray = mMTCP.booleanSyncRead(CONTROLBITSADDRESS, CONTROLBITSNUMBER)
			If Not (IsDBNull(L_BoolArray)) Then
				' gmControlBits gets 45 elements (0 to 44). mainLoop indexes up to bit 40 and
				' copies into this array without resizing it, so this size must already exist.
				ReDim Preserve gmControlBits(44)
				Array.Copy(L_BoolArray, 0, gmControlBits, 0, gmControlBits.Length)
			End If
			'-----------------------
		Else
			' Without a connection the lists still get 20 zeroed elements, because the grid fill
			' below indexes 0 to 19.
			ReDim Preserve gmSMALLProductionList(19)
			ReDim Preserve gmLARGEProductionList(19)
		End If
		'---------------------------------
		Select Case mMTCP.ServerState
			Case clsModbusTCP.commStatus.commConnected
				sbStatusBar.Items("lblStatus").Text = Resources.GetValue(Resources.ResourceName.lblConnected)
			Case Else
				sbStatusBar.Items("lblStatus").Text = Resources.GetValue(Resources.ResourceName.lblDisconnected)
		End Select

		'=========================================================================
		With DataGridView1
			.RowsDefaultCellStyle.BackColor = Color.White
			.AlternatingRowsDefaultCellStyle.BackColor = Color.LightYellow
			' The grid always gets 20 rows. gridUpdate and panelUpdate walk RowCount rows, so the
			' arrays they receive need at least that many elements.
			For index As Integer = 0 To 19
				.Rows.Add(New String() {gmLARGEProductionList(index).ToString, gmSMALLProductionList(index).ToString})
			Next
		End With
		'-----------------------------------------------------
		If mMTCP.ServerState = clsModbusTCP.commStatus.commConnected Then
			mThread = New Thread(AddressOf mainLoop)
			mThread.Start()
		End If
	End Sub

	Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
		Me.Close()
	End Sub

	Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
		frmOptions.Show()
	End Sub

	Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
		frmAlarms.Show()
	End Sub

	Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
		frmStoricoProduzione.Show()
	End Sub

	Public Delegate Sub gridUpdateDelegate(largeCol() As UInt16, smallCol() As UInt16, cBits() As Boolean, serverStatus As clsModbusTCP.commStatus)
	''' <summary>
	''' Invoke runs gridUpdate on the UI thread and blocks the worker until it returns, so the
	''' worker does not change the arrays while the grid reads them.
	''' </summary>
	Private Sub gridUpdate_TS(largeCol() As UInt16, smallCol() As UInt16, cBits() As Boolean, serverStatus As clsModbusTCP.commStatus)
		Dim d As New gridUpdateDelegate(AddressOf gridUpdate)
		Me.Invoke(d, New Object() {largeCol, smallCol, cBits, serverStatus})
	End Sub
	'*******
	Public Delegate Sub panelUpdateDelegate(largeCol() As UInt16, smallCol() As UInt16)
	Private Sub panelUpdate_TS(largeCol() As UInt16, smallCol() As UInt16)
		Dim d As New panelUpdateDelegate(AddressOf panelUpdate)
		Me.Invoke(d, New Object() {largeCol, smallCol})
	End Sub
	'*******
	Public Delegate Sub alarmUpdateDelegate(alarmWord As UInt16)
	Private Sub alarmUpdate_TS(alarmWord As UInt16)
		Dim d As New alarmUpdateDelegate(AddressOf alarmUpdate)
		Me.Invoke(d, New Object() {alarmWord})
	End Sub
	'*******
	Private Sub gridUpdate(largeCol() As UInt16, smallCol() As UInt16, cBits() As Boolean, serverStatus As clsModbusTCP.commStatus)
		' Static keeps the index between calls, so the status-bar spinner moves one step per poll:
		' 7 goes back to 0, and the cycle repeats every eight polls.
		Static rotate As Integer
		Dim rot(7) As String
		'------------------------------
		rot(0) = "|"
		rot(1) = "/"
		rot(2) = "-"
		rot(3) = "\"
		rot(4) = "|"
		rot(5) = "/"
		rot(6) = "-"
		rot(7) = "\"
		'----------------
		With DataGridView1
			For index As Integer = 0 To .RowCount - 1
				.Rows(index).Cells(0).Value = largeCol(index)
				.Rows(index).Cells(1).Value = smallCol(index)
			Next
		End With
		'---------------------------------
		Select Case serverStatus
			Case clsModbusTCP.commStatus.commConnected
				sbStatusBar.Items("lblStatus").Text = Resources.GetValue(Resources.ResourceName.lblConnected)
			Case Else
				sbStatusBar.Items("lblStatus").Text = Resources.GetValue(Resources.ResourceName.lblDisconnected)
		End Select
		'---------------------------------
		sbStatusBar.Items("lblRotate").Text = rot(rotate)
		'---
		rotate = rotate + 1
		If rotate > 7 Then rotate = 0
	End Sub
	'----------------------------
	Private Sub panelUpdate(largeCol() As UInt16, smallCol() As UInt16)
		' Each grid cell is compared with the array passed in, and any changed value is written
		' into that array. From mainLoop these are the global lists, so those lists are updated in
		' place.
		Dim dataChange As Boolean = False
		Dim cella As UInt16
		'--------------
		With DataGridView1
			For riga As Integer = 0 To .RowCount - 1
				' A cell that is not a whole number from 0 to 65535, such as a cleared one, is not
				' sent, and the next poll shows the panel's value again. Column input is limited to
				' 4 characters.
				If UInt16.TryParse(Convert.ToString(DataGridView1.Rows(riga).Cells(0).Value), cella) AndAlso Not (cella = largeCol(riga)) Then
					largeCol(riga) = cella
					dataChange = True
				End If
				If UInt16.TryParse(Convert.ToString(DataGridView1.Rows(riga).Cells(1).Value), cella) AndAlso Not (cella = smallCol(riga)) Then
					smallCol(riga) = cella
					dataChange = True
				End If
			Next
		End With
		'----------------
		If dataChange Then
			' Both columns are written in full whenever any single cell changes: the large list at
			' PRODUCTIONLISTADDRESS and the small list at register 10019.
			mMTCP.holdRegistersSyncWrite(PRODUCTIONLISTADDRESS, largeCol)
			mMTCP.holdRegistersSyncWrite(10019, smallCol)
		End If
	End Sub

	''' <summary>
	''' The alarm word is first stored in the AB66 group. The active state is then reconciled only
	''' while frmAlarms is open, and the list view is rebuilt only when some alarm starts or ends.
	''' </summary>
	Private Sub alarmUpdate(alarmWord As UInt16)
		Dim index As Integer = 1
		Dim alarmItems() As ListViewItem
		Dim oneGroup As alrAlrGroup
		Dim oneAlarm As alrOneAlarm
		Dim NewAlarmOrEnded As Boolean
		Dim win As frmAlarms
		'--------------------------------------------------------------
		For Each oneGroup In ALARMS
			If oneGroup.grpName = "AB66" Then oneGroup.Value = alarmWord
		Next
		'------
		Dim fc As FormCollection = Application.OpenForms()
		If Not (fc.OfType(Of frmAlarms).Any) Then Exit Sub
		win = frmAlarms
		For Each oneGroup In ALARMS
			For Each oneAlarm In oneGroup
				' An alarm counts as raised when its bit equals its Abilitato flag. For example,
				' Abilitato False with the bit clear is raised. A newly raised alarm gets Attivo
				' True and the current time.
				If ((oneGroup.testBit(oneAlarm.addrBit) And oneAlarm.Abilitato) Or
												(Not oneGroup.testBit(oneAlarm.addrBit) And Not oneAlarm.Abilitato)) And Not oneAlarm.Attivo Then
					oneAlarm.Attivo = True
					oneAlarm.alarmDateTime = Now
					NewAlarmOrEnded = True
				End If
				' This is the opposite match. A raised alarm whose bit no longer equals Abilitato
				' is cleared, and its stored time is kept.
				If ((Not oneGroup.testBit(oneAlarm.addrBit) And oneAlarm.Abilitato) Or
												(oneGroup.testBit(oneAlarm.addrBit) And Not oneAlarm.Abilitato)) And oneAlarm.Attivo Then
					oneAlarm.Attivo = False
					NewAlarmOrEnded = True
				End If
			Next
		Next
		'------------
		If NewAlarmOrEnded Then
			' The array is sized from ALARMS.numActiveAlarms, but it is filled by the bit test
			' below. The two counts must agree, or the index overflows or items stay Nothing.
			ReDim alarmItems(ALARMS.numActiveAlarms - 1)
			index = 0
			For Each oneGroup In ALARMS
				For Each oneAlarm In oneGroup
					' In VB, And binds tighter than Or, so this is the same raised test as above,
					' written without the brackets.
					If oneGroup.testBit(oneAlarm.addrBit) And oneAlarm.Abilitato Or
                      Not oneGroup.testBit(oneAlarm.addrBit) And Not oneAlarm.Abilitato Then
						alarmItems(index) = New ListViewItem
						alarmItems(index).SubItems(0).Text = oneAlarm.alarmDateTime
						alarmItems(index).SubItems.Add(oneAlarm.Msg)
						index = index + 1
					End If
				Next
			Next
			win.lstAllarmi.Items.Clear()
			win.lstAllarmi.Items.AddRange(alarmItems)
		End If
		win = Nothing
	End Sub

	Public Sub mainLoop()
		' Static flags for bits 0 to 44, passed to FS alongside the matching gmControlBits
		' entries. They persist across the loop, and across calls.
		Static boolStore(44) As Boolean
		Dim L_UIntArray(-1) As UInt16
		Dim L_BoolArray(-1) As Boolean
		Dim largeToSend(-1) As UInt16
		Dim smallToSend(-1) As UInt16
		Dim alarmWord As UInt16
		'-------------------------
		Thread.Sleep(1000)
		' Waits one second, then opens a separate connection for this thread. The loop ends when
		' the connection drops; nothing here reconnects.
		Dim cMTCP As New clsModbusTCP
		cMTCP.initTCPConnection(My.Settings.panelIPAddress, 8000, 1)
		cMTCP.Connect()
		While cMTCP.ServerState = clsModbusTCP.commStatus.commConnected
			'-----------------------------------------------------------------------------
			' LEGGE DATI DAL PLC E AGGIORNA I DATA_MEMBERS
			'-----------------------------------------------------------------------------
			panelUpdate_TS(gmLARGEProductionList, gmSMALLProductionList)
			L_UIntArray = cMTCP.holdRegistersSyncRead(PRODUCTIONLISTADDRESS, 40)
			' The global arrays are copied only when the read returned data, so a failed read
			' leaves the previous values in place.
			If L_UIntArray.Length > 0 Then
				Array.Copy(L_UIntArray, 0, gmLARGEProductionList, 0, gmLARGEProductionList.Length)
				Array.Copy(L_UIntArray, PRODUCTIONLISTROWS, gmSMALLProductionList, 0, gmSMALLProductionList.Length)
			End If
			'-----------------------
			L_UIntArray = Nothing
			L_UIntArray = cMTCP.holdRegistersSyncRead(AXISQUOTESADDRESS, 2)
			If L_UIntArray.Length > 0 Then
				gmORIZONTALAxisPos = L_UIntArray(0)
				gmVERTICALAxisPos = L_UIntArray(1)
			End If
			'-----------------------
			L_UIntArray = Nothing
			L_UIntArray = cMTCP.holdRegistersSyncRead(EXSTENSIONQUOTESADDRESS, 22)
			If L_UIntArray.Length > 0 Then
				Array.Copy(L_UIntArray, 0, gmLARGEExtensionQuotes, 0, gmLARGEExtensionQuotes.Length)
				Array.Copy(L_UIntArray, EXTENSIONQUOTES, gmSMALLExtensionQuotes, 0, gmSMALLExtensionQuotes.Length)
			End If
			'-----------------------
			L_BoolArray = Nothing
			L_BoolArray = cMTCP.booleanSyncRead(CONTROLBITSADDRESS, CONTROLBITSNUMBER)
			If L_BoolArray.Length > 0 Then
				Array.Copy(L_BoolArray, 0, gmControlBits, 0, gmControlBits.Length)
			End If
			'------------------------------------------------------------------------------
			'------------------------------------------------------ 
			Dim currentNoButton As Integer
			' Or, not OrElse, means FS is called for all three bits on every pass.
			If FS(gmControlBits(6), boolStore(6)) Or
									FS(gmControlBits(7), boolStore(7)) Or
									FS(gmControlBits(8), boolStore(8)) Then
				' If several bits are set, the last test wins. Bit 7 alone gives 1: entries 2
				' onward move down one place, and element 19 becomes 0.
				If gmControlBits(6) Then currentNoButton = 0 'next button pressed at elem 1
				If gmControlBits(7) Then currentNoButton = 1 'next button pressed at elem 2
				If gmControlBits(8) Then currentNoButton = 2 'next button pressed at elem 3
				For index As Integer = currentNoButton To PRODUCTIONLISTROWS - 2
					gmLARGEProductionList(index) = gmLARGEProductionList(index + 1)
					gmSMALLProductionList(index) = gmSMALLProductionList(index + 1)
				Next
				gmLARGEProductionList(19) = 0
				gmSMALLProductionList(19) = 0
				'----------------------
				ReDim Preserve largeToSend(19)
				ReDim Preserve smallToSend(19)
				Array.Copy(gmLARGEProductionList, 0, largeToSend, 0, PRODUCTIONLISTROWS)
				Array.Copy(gmSMALLProductionList, 0, smallToSend, 0, PRODUCTIONLISTROWS)
				'========================
				cMTCP.holdRegistersSyncWrite(PRODUCTIONLISTADDRESS, largeToSend)
				cMTCP.holdRegistersSyncWrite(10019, smallToSend)
			End If
			'------------------------------------------------------ 
			If FS(gmControlBits(40), boolStore(40)) Then
				Dim OleDbConn As OleDb.OleDbConnection = openOleDbConnection(Application.StartupPath & "\report.accdb")
				LogString("LB60 F.S. Detected", True)
				' Formatting Now with short date and long time and then converting back drops the
				' fractions of a second.
				Dim TMPdateTime As Date = (String.Format("{0:d} {0:T} ", Date.Now))
				'-------------------
				Dim TMPProductionType As UInt16
				' Type 1 if any of bits 0, 2 or 4 is set. Type 2 if none of those is set but bit
				' 1, 3 or 5 is. Otherwise type 0.
				If gmControlBits(0) Or gmControlBits(2) Or gmControlBits(4) Then
					TMPProductionType = 1
				ElseIf gmControlBits(1) Or gmControlBits(3) Or gmControlBits(5) Then
					TMPProductionType = 2
				Else
					TMPProductionType = 0
				End If
				'-------------------
				aggiornaTabellaDataReport(OleDbConn, TMPdateTime, TMPProductionType, gmORIZONTALAxisPos, gmVERTICALAxisPos)
				'------------------
				closeOleDbConnection(OleDbConn)
			End If
			'------------------------------------------------------ 
			L_BoolArray = Nothing
			' gmAlarmBits keeps the first four alarm bits, but alarmWord is built from the whole
			' read. If the read is empty, alarmWord keeps the previous pass's value, because it is
			' declared outside the loop.
			L_BoolArray = cMTCP.booleanSyncRead(ALARMADDRESS, ALARMNUMBER)
			If L_BoolArray.Length > 0 Then
				ReDim Preserve gmAlarmBits(3)
				Array.Copy(L_BoolArray, 0, gmAlarmBits, 0, gmAlarmBits.Length)
				alarmWord = BoolArrayToUshort(L_BoolArray)
			End If
			'-------------------------------
			alarmUpdate_TS(alarmWord)
			'----------------------
			gridUpdate_TS(gmLARGEProductionList, gmSMALLProductionList, gmControlBits, cMTCP.ServerState)
			' Each cycle therefore lasts three seconds plus the time spent on Modbus and database
			' work.
			Thread.Sleep(3000)
		End While
	End Sub
	Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
		LogString("Program ended", True)
		My.Settings.Save()
		' The abort uses the same condition that started the thread at load, so mThread exists
		' whenever it is aborted here.
		If mMTCP.ServerState = clsModbusTCP.commStatus.commConnected Then
			mThread.Abort()
		End If
	End Sub

End Class
