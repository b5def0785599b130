Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' Drives a connect, load, then update sequence with the buttons: Connect enables Load, and only a
''' file that passes the MD5 check enables Update. The port handle in PicBootS and the file buffer
''' DataBuff/BuffL are state shared between the handlers.
''' </summary>
Friend Class MainForm
	Inherits System.Windows.Forms.Form
	
	Const STATUS_NOT_CON As String = "Not connected..."
	Const STATUS_DEVICE_FOUND As String = " detected..."
	Const STATUS_DATA_FILE_NOT_FOUND As String = "Data file not found..."
	Const STATUS_FAILED_TO_OPEN_PORT As String = "Failed to open port..."
	Const STATUS_NO_VERSION_INFO As String = "No firmware version available..."
	Const STATUS_FOUND_DEVICE As String = "Device found..."
	Const STATUS_READ_FAILURE As String = "Failed to read device..."
	Const STATUS_WRITE_FAILURE As String = "Failed to write device..."
	Const STATUS_ABORT As String = "Operation aborted..."
	Const STATUS_FINISHED As String = "Finished operation..."
	Const STATUS_VERIFY_ERROR As String = "Verify error received..."
	Const STATUS_RUNMODE_SET As String = "Run mode is set..."
	Const STATUS_HEX_FORMAT As String = "HEX file not padded properly..."
	Const STATUS_HEX_IMPORTED As String = "HEX file imported..."
	Const STATUS_INVALID_HEX As String = "Invalid HEX file..."
	
	
	Const MODE_NOT_CONNECTED As Short = 0
	Const MODE_CONNECTED_IDLE As Short = 1
	Const MODE_WORKING As Short = 2
	
	''' <summary>
	''' Item indexes in StatusBar1; the port and bit-rate menu handlers write their selection into
	''' the PANEL_PORT and PANEL_BITRATE panels.
	''' </summary>
	Const PANEL_STATUS As Short = 1
	Const PANEL_FWVER As Short = 2
	Const PANEL_PORT As Short = 2
	Const PANEL_BITRATE As Short = 3
	
	''' <summary>
	''' Set True by StopActiveLOOP and by the err_ teardown, and checked at the top of each RTS
	''' pulse iteration, so a timeout or Disconnect click handled during DoEvents ends a running
	''' connect loop.
	''' </summary>
	Dim StopFlag As Boolean
	Dim PanelClicked As Short
	''' <summary>
	''' Step counter for the Timer2 progress line: reset to 0 on connect, it advances from 0 to 6,
	''' and Timer2 stops itself at 6.
	''' </summary>
	Dim TimerSK As Byte
	
	
	
	''' <summary>
	''' Timer1 is the connect watchdog. It is started when connecting and stopped once a version is
	''' read. If it fires first, it turns itself off so it acts only once, then tears the connection
	''' down.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Timer1.Enabled = False
		StopActiveLOOP()
	End Sub
	
	''' <summary>
	''' The same button both connects and aborts, chosen by its caption. While it reads
	''' "Disconnect", a second click runs this handler again from inside the first click's DoEvents
	''' calls.
	''' </summary>
	Private Sub ButtCONECT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtCONECT.Click
		Dim k As Short
		Dim Ash As String
		
		On Error GoTo CoreError 'Critical Error handling
		
		ListBox.Items.Clear()
		
		If ButtCONECT.Text = "Connect" Then
			
			
			StopFlag = False
			
			' A handle of 0 or less means no port is open, so an already open port is reused. RTS
			' is cleared right after opening.
			If PicBootS.PortHandle <= 0 Then
				PicBootS.PortHandle = OpenBOX(PicBootS.CommPort, PicBootS.BitRate, PicBootS.CommTimeOut)
				Call Clr_RTS(PicBootS.PortHandle)
				System.Windows.Forms.Application.DoEvents()
			End If
			
			' A negative handle is the failure value tested here; the caption stays "Connect".
			If PicBootS.PortHandle < 0 Then
				ListBox.Items.Add((STATUS_FAILED_TO_OPEN_PORT))
				Exit Sub
			End If
			
			Timer1.Enabled = True
			ListBox.Items.Add(("Turn ON box . . ."))
			ButtCONECT.Text = "Disconnect"
			ButtUPDATE.Enabled = False
			
			
			System.Windows.Forms.Application.DoEvents()
			Timer2.Enabled = True
			TimerSK = 0
			' The list now holds "Turn ON box" at index 0 and this line at index 1. Timer2 removes
			' index 1 and appends, so the new text lands back at index 1.
			ListBox.Items.Add(("Time [ . . . . . ]"))
			
			' 136 iterations, each raising then clearing RTS with 10 ms sleeps, take about 136 ×
			' 20 = 2720 ms plus DoEvents time. DoEvents lets the timers and an abort click run in
			' between.
			For k = 0 To 135
				If StopFlag = True Then GoTo err_
				Call Set_RTS(PicBootS.PortHandle) '0
				Call Sleep(10)
				Call Clr_RTS(PicBootS.PortHandle)
				Call Sleep(10)
				System.Windows.Forms.Application.DoEvents()
				
			Next k
			
			Call Sleep(25)
			
			'Get version code
			Ash = ""
			
			' The version is read only when CTS reports above zero; otherwise Ash stays empty and
			' the error path runs.
			If Get_CTS(PicBootS.PortHandle) > 0 Then
				Ash = ReadVersion
			End If
			
			
			
			If Ash = "" Then
				
				ListBox.Items.Add(("Box Communication Error"))
				ListBox.Items.Add(("Boot don 't respond"))
				ListBox.Items.Add(("Turn OFF box ,and try connect "))
				ListBox.Items.Add(("again . . ."))
				GoTo err_
				
			End If
			
			ListBox.Items.Add(("Boot - " & Ash))
			' Only the watchdog is stopped; Timer2 keeps running until its own last step.
			Timer1.Enabled = False
			ButtLOADF.Enabled = True
			ButtLOADF.Focus()
			
		Else
			' Abort path: err_ sets StopFlag and closes the port, so a pulse loop still running in
			' the outer call exits at its next iteration.
			Timer1.Enabled = False
			AbortFlag = 0
			ListBox.Items.Add(("Abort"))
			GoTo err_
		End If
		
		
		Exit Sub
		
		
' Shared teardown: stops both timers, sets RTS, closes the port, and resets the handle to 0 so the
' next Connect reopens it. The buttons return to their initial state.
err_: 
		Timer1.Enabled = False
		Timer2.Enabled = False
		StopFlag = True
		Call Set_RTS(PicBootS.PortHandle)
		If PicBootS.PortHandle > 0 Then
			CloseBOX(PicBootS.PortHandle)
			PicBootS.PortHandle = 0
		End If
		ButtCONECT.Text = "Connect"
		ButtLOADF.Enabled = False
		ButtUPDATE.Enabled = False
Exit Sub
		
' Runtime errors from anywhere after On Error are shown in the status panel and cleared.
CoreError: 
		StatusBar1.Items(PANEL_STATUS).Text = ("Core error:  " & Err.Description)
		Err.Clear()
		
	End Sub
	
	
	''' <summary>
	''' Closes the port and saves COMM and SPEED to the ini file. End then terminates the process at
	''' once.
	''' </summary>
	Private Sub ButtEXIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtEXIT.Click
		
		If PicBootS.PortHandle > 0 Then
			CloseBOX(PicBootS.PortHandle)
			PicBootS.PortHandle = 0
		End If
		'Save settings in ini file
		WritePrivateProfileString("Def_SET", "COMM", UCase(PicBootS.CommPort), IniFile)
		WritePrivateProfileString("Def_SET", "SPEED", UCase(CStr(PicBootS.BitRate)), IniFile)
		
		'End the program
		End
		
	End Sub
	
	''' <summary>
	''' The .buf layout is a 16-byte MD5, then a 3-byte big-endian payload length, then the payload.
	''' The MD5 is recomputed over the payload and compared with the stored one.
	''' </summary>
	Private Sub ButtLOADF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtLOADF.Click
		Dim bytValue As Byte
		Dim i As Integer
		
		Dim DataFlag As Boolean
		Dim MD5_LINE As Byte
		Dim MD5What As Byte
		Dim MD5_File As String
		
		ButtUPDATE.Enabled = False
		With CommonDialog1
			.Title = "Open"
			'...specify a new filter
			On Error GoTo DialogError
			.Filter = "BOX Update file (*.buf)|*.buf"
			
			'...create the Open dialog
			If .ShowDialog() <> DialogResult.OK Then Exit Sub
		End With
		On Error GoTo 0
		
		If Len(CommonDialog1.FileName) = 0 Then
			Exit Sub
		Else
			FilePath = CommonDialog1.FileName
		End If
		
		' Paths longer than 49 characters are shown as "..." plus their last 30 characters.
		If Len(FilePath) > 49 Then
			ListBox.Items.Add(("..." & VB.Right(FilePath, 30)))
		Else
			ListBox.Items.Add((FilePath))
		End If
		ListBox.Items.Add(("Check File ....."))
		
		System.Windows.Forms.Application.DoEvents()
		On Error GoTo FileError
		FileOpen(1, FilePath, OpenMode.Binary, OpenAccess.Read)
		
		' ReDim gives upper bounds 16 and 2; only MD5(0) to MD5(15) and BuffLen(0) to BuffLen(2)
		' are filled.
		ReDim MD5(16)
		ReDim BuffLen(2)
		
		For i = 0 To 15
			FileGet(1, bytValue)
			MD5(i) = bytValue
		Next i
		For i = 0 To 2
			FileGet(1, bytValue)
			BuffLen(i) = bytValue
		Next i
		
		' Big-endian 24-bit length: bytes 01 02 03 give 65536 + 512 + 3 = 66051.
		BuffL = BuffLen(0) * 65536 + BuffLen(1) * 256 + BuffLen(2)
		' Example: BuffL = 300 gives (431 \ 132) × 132 = 396; BuffL = 264 gives exactly 264.
		ReDim DataBuff(((BuffL + 131) \ 132) * 132) ' whole 132-byte frames, the last one padded with zeros
		
		For i = 0 To BuffL - 1
			FileGet(1, bytValue)
			DataBuff(i) = bytValue
		Next i
		
		FileClose(1)
		' The result is read as text, two characters per byte, and compared in order with the
		' stored bytes; the first mismatch stops the loop.
		MD5_File = (MD5_bytes(DataBuff, BuffL))
		
		MD5What = 1
		DataFlag = False
		' MD5What starts at 1 because Mid is 1-based; byte n is read from characters 2n+1 and
		' 2n+2.
		For MD5_LINE = 0 To 15
			If MD5(MD5_LINE) <> (HexToInt(Mid(MD5_File, MD5What, 2))) Then
				DataFlag = True
				Exit For
			End If
			MD5What = MD5What + 2
		Next 
		' Update relies on DataBuff and BuffL as this handler left them, so it is enabled only on
		' a full match.
		If DataFlag = False Then
			ListBox.Items.Add(("File OK."))
			ButtUPDATE.Enabled = True
		Else
			ListBox.Items.Add(("Wrong input file !!!"))
		End If
		System.Windows.Forms.Application.DoEvents()
		
		Exit Sub
' Any error while opening or reading closes file number 1 and reports bad input; Update stays
' disabled.
FileError: 
		FileClose(1)
		ListBox.Items.Add(("Wrong input file !!!"))
		Exit Sub
' Any dialog error clears the list and ends the handler.
DialogError: 
		On Error GoTo 0
		ListBox.Items.Clear()
		
		
	End Sub
	
	''' <summary>
	''' Runs erase, write and CRC verify in that order. A failed erase or write jumps to err_ with
	''' Load and Update disabled and only Exit re-enabled.
	''' </summary>
	Private Sub ButtUPDATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtUPDATE.Click
		
		Dim A As Short
		Dim Data As String
		
		ButtLOADF.Enabled = False
		ButtUPDATE.Enabled = False
		ButtEXIT.Enabled = False
		
		ListBox.Items.Add(("Erase Flash ..."))
		System.Windows.Forms.Application.DoEvents()
		
		A = EraseMem()
		If A > 0 Then
			ListBox.Items.Add(("Complete"))
		Else
			ButtEXIT.Enabled = True
			ListBox.Items.Add(("Erase error"))
			ListBox.Items.Add(("Turn OFF box ,and try updating again . . ."))
			GoTo err_
		End If
		
		System.Windows.Forms.Application.DoEvents()
		
		ListBox.Items.Add(("Write progress ..."))
		' WriteRangeDevMem takes the payload length and works on the shared DataBuff. A positive
		' status counts as success; -2 gets an extra hint.
		A = WriteRangeDevMem(BuffL)
		System.Windows.Forms.Application.DoEvents()
		If A > 0 Then
			
			ListBox.Items.Add(("Complete ...stat:" & A))
		Else
			ButtEXIT.Enabled = True
			ListBox.Items.Add(("Write error ...stat:" & A))
			'Display help message
			If A = -2 Then
				ListBox.Items.Add(("Possible incorrect file version"))
			End If
			ListBox.Items.Add(("Turn OFF box ,and try updating again . . ."))
			GoTo err_
		End If
		
		
		ListBox.Items.Add(("Verify flash CRC"))
		
		Data = CRC_FLASH
		System.Windows.Forms.Application.DoEvents()
		' The CRC reply is compared with the literal "0300"; any other text is listed with its
		' value. The code goes on either way.
		If Data = "0300" Then
			ListBox.Items.Add(("OK."))
		Else
			ListBox.Items.Add(("CRC error ...stat:" & Data))
		End If
		ButtLOADF.Enabled = True
		ButtEXIT.Enabled = True
		' After success the port is closed and the caption reset to "Connect", so another update
		' requires reconnecting.
		StopFlag = True
		Call Set_RTS(PicBootS.PortHandle)
		If PicBootS.PortHandle > 0 Then
			CloseBOX(PicBootS.PortHandle)
			PicBootS.PortHandle = 0
		End If
		
		ButtCONECT.Text = "Connect"
		ButtUPDATE.Enabled = False
		
		Call Beep()
		Call Beep()
		Exit Sub
		
' The failure path only exits: the port stays open and the caption still reads "Disconnect".
err_: 
	End Sub
	
	''' <summary>
	''' GetPrivateProfileString returns the number of characters copied. That count is used both to
	''' cut the 120-character buffer and to pick the defaults.
	''' </summary>
	Private Sub MainForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim Ash As String
		Dim IniValue As New VB6.FixedLengthString(120)
		
		ButtCONECT.Enabled = False
		
		PicBootS.CommTimeOut = 7000
		
		
		
		
		'Read setings from ini file
		
		IniFile = MakePath(My.Application.Info.DirectoryPath, My.Application.Info.AssemblyName & ".INI")
		Ash = CStr(GetPrivateProfileString("Def_SET", "COMM", "", IniValue.Value, Len(IniValue.Value), IniFile))
		' A COMM value shorter than 4 characters (0 for a missing key) defaults to COM1. "COM3"
		' selects port menu item 3 from its last character; a longer value such as "COM12" uses
		' its last two characters.
		If CDbl(Ash) < 4 Then
			PicBootS.CommPort = "COM1"
		Else
			PicBootS.CommPort = VB.Left(IniValue.Value, CInt(Ash))
		End If
		If CDbl(Ash) > 4 Then
			'Retrieve COMPORT index number from string
			Call M_FPPort_Click(M_FPPort.Item(CShort(Val(VB.Right(PicBootS.CommPort, 2)))), New System.EventArgs())
		Else
			'Retrieve COMPORT index number from string
			Call M_FPPort_Click(M_FPPort.Item(CShort(Val(VB.Right(PicBootS.CommPort, 1)))), New System.EventArgs())
		End If
		
		
		Ash = CStr(GetPrivateProfileString("Def_SET", "SPEED", "", IniValue.Value, Len(IniValue.Value), IniFile))
		' Only a 5-character SPEED such as "57600" is taken. "115200" has 6 characters, so it
		' falls to the default, which is the same rate.
		If CDbl(Ash) <> 5 Then
			PicBootS.BitRate = 115200
		Else
			PicBootS.BitRate = Val(VB.Left(IniValue.Value, CInt(Ash)))
		End If
		
		
		' Each listed rate selects menu item 1 to 4, and that handler sets BitRate again from the
		' item text. An unlisted 5-character rate leaves no item checked.
		Select Case PicBootS.BitRate
			Case 19200
				Call M_FPBaud_Click(M_FPBaud.Item(1), New System.EventArgs())
			Case 38400
				Call M_FPBaud_Click(M_FPBaud.Item(2), New System.EventArgs())
			Case 57600
				Call M_FPBaud_Click(M_FPBaud.Item(3), New System.EventArgs())
			Case 115200
				Call M_FPBaud_Click(M_FPBaud.Item(4), New System.EventArgs())
		End Select
		
		
		Ash = CStr(GetPrivateProfileString("Def_SET", "PATH", "", IniValue.Value, Len(IniValue.Value), IniFile))
		' An empty or missing PATH defaults to "c:\".
		If CDbl(Ash) = 0 Then
			FilePath = "c:\"
		Else
			FilePath = VB.Left(IniValue.Value, CInt(Ash))
		End If
		
		On Error GoTo CoreError
		
		ButtLOADF.Enabled = False
		mintCurFrame1 = 1
		mintCurFrame2 = 1
		
		' Connect was disabled at the start of Load and is enabled only when DllVer reads "1025"
		' as text.
		Ash = CStr(DllVer)
		If Ash <> "1025" Then
			
			ListBox.Items.Add(("")) 
			ListBox.Items.Add((" BOXboot.dll version is not ")) 
			ListBox.Items.Add((" supported !!! .Please download ")) 
			ListBox.Items.Add((" latest version BOXboot.dll from ")) 
			ListBox.Items.Add((" www.updates.example"))
			StatusBar1.Items(PANEL_STATUS).Text = ("BOXboot.dll version is not supported ! ! !")
			Exit Sub
		Else
			ButtCONECT.Enabled = True
		End If
		
		Exit Sub
		
CoreError: 
		StatusBar1.Items(PANEL_STATUS).Text = ("Core error:  " & Err.Description)
		Err.Clear()
		
	End Sub
	
	Private Sub MainForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		If PicBootS.PortHandle > 0 Then
			CloseBOX(PicBootS.PortHandle)
			PicBootS.PortHandle = 0
		End If
		
		WritePrivateProfileString("Def_SET", "COMM", UCase(PicBootS.CommPort), IniFile)
		WritePrivateProfileString("Def_SET", "SPEED", UCase(CStr(PicBootS.BitRate)), IniFile)
		
	End Sub
	
	''' <summary>
	''' Called both from the menu and directly by Load with an item as sender. It checks only the
	''' chosen item and sets BitRate from its text.
	''' </summary>
	Public Sub M_FPBaud_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M_FPBaud.Click
		Dim Index As Short = M_FPBaud.GetIndex(eventSender)
		
		M_FPBaud.Item(1).Checked = (Index = 1)
		M_FPBaud.Item(2).Checked = (Index = 2)
		M_FPBaud.Item(3).Checked = (Index = 3)
		M_FPBaud.Item(4).Checked = (Index = 4)
		
		
		
		PicBootS.BitRate = CInt(M_FPBaud.Item(Index).Text)
		StatusBar1.Items(PANEL_BITRATE).Text = M_FPBaud.Item(Index).Text
		
	End Sub
	
	''' <summary>
	''' Handles the port menu items 1 to 8 the same way; CommPort becomes the item text, such as
	''' "COM3".
	''' </summary>
	Public Sub M_FPPort_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles M_FPPort.Click
		Dim Index As Short = M_FPPort.GetIndex(eventSender)
		
		M_FPPort.Item(1).Checked = (Index = 1)
		M_FPPort.Item(2).Checked = (Index = 2)
		M_FPPort.Item(3).Checked = (Index = 3)
		M_FPPort.Item(4).Checked = (Index = 4)
		M_FPPort.Item(5).Checked = (Index = 5)
		M_FPPort.Item(6).Checked = (Index = 6)
		M_FPPort.Item(7).Checked = (Index = 7)
		M_FPPort.Item(8).Checked = (Index = 8)
		PicBootS.CommPort = M_FPPort.Item(Index).Text
		StatusBar1.Items(PANEL_PORT).Text = M_FPPort.Item(Index).Text
		
	End Sub
	
	''' <summary>
	''' Runs on the Timer1 timeout. It sets StopFlag so a running pulse loop exits at its next
	''' iteration, closes the port, and resets the form for a new attempt.
	''' </summary>
	Private Sub StopActiveLOOP()
		
		StopFlag = True
		Call Set_RTS(PicBootS.PortHandle)
		If PicBootS.PortHandle > 0 Then
			CloseBOX(PicBootS.PortHandle)
			PicBootS.PortHandle = 0
		End If
		ButtCONECT.Text = "Connect"
		ButtLOADF.Enabled = False
		ButtUPDATE.Enabled = False
		ListBox.Items.Clear()
		ListBox.Items.Add(("Timeout . . ."))
		ListBox.Items.Add(("Turn OFF box ,and try connect again . . ."))
		
		
	End Sub
	
	''' <summary>
	''' Right-clicking status panel 3 opens the port menu.
	''' </summary>
	Private Sub _StatusBar1_Panel3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _StatusBar1_Panel3.MouseUp
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			M_PortSettings.ShowDropDown()
		End If
	End Sub
	
	''' <summary>
	''' Right-clicking status panel 4 opens the bit-rate menu.
	''' </summary>
	Private Sub _StatusBar1_Panel4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _StatusBar1_Panel4.MouseUp
		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			M_BitRateSettings.ShowDropDown()
		End If
	End Sub
	
	''' <summary>
	''' Each tick replaces list item 1 with one more "x": six ticks fill the bar, and the seventh,
	''' at TimerSK = 6, stops the timer. The list must still hold an item at index 1.
	''' </summary>
	Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
		
		Select Case TimerSK
			Case 0
				ListBox.Items.RemoveAt(1)
				ListBox.Items.Add(("Time [x. . . . . ]"))
				TimerSK = TimerSK + 1
			Case 1
				ListBox.Items.RemoveAt(1)
				ListBox.Items.Add(("Time [x.x. . . . ]"))
				TimerSK = TimerSK + 1
			Case 2
				ListBox.Items.RemoveAt(1)
				ListBox.Items.Add(("Time [x.x.x. . . ]"))
				TimerSK = TimerSK + 1
			Case 3
				ListBox.Items.RemoveAt(1)
				ListBox.Items.Add(("Time [x.x.x.x. . ]"))
				TimerSK = TimerSK + 1
			Case 4
				ListBox.Items.RemoveAt(1)
				ListBox.Items.Add(("Time [x.x.x.x.x. ]"))
				TimerSK = TimerSK + 1
			Case 5
				ListBox.Items.RemoveAt(1)
				ListBox.Items.Add(("Time [x.x.x.x.x.x]"))
				TimerSK = TimerSK + 1
			Case 6
				Timer2.Enabled = False
		End Select
		
	End Sub
End Class
