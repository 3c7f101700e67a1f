Option Strict Off
Option Explicit On
Imports G5_Host.ClsComms
Imports System.IO.Ports

Public Class ClsComms

	' Commands recognised by G6
	Public Enum eTagCommands As Byte
		GETID = &H0
		SETBAUDRATE = &H3
		GETSECTOR = &H55
		WRITEFLASH = &H5A
		RAMWRITE = &H3C
		SPECIAL = &HA5
		WRITEDIARY = &HC3
	End Enum

	Public Enum CommsType As Integer
		SendingData
		RetrievingData
	End Enum

	' Enums to describe errors 
	Public Enum CommsResponse As Integer
		CommsOK
		CommandNotKnown
		DataReceivedError
		DataTransmissionError
		CommsTimeOut
	End Enum

	Public Enum eCommsSpeed As Integer
		LowSpeed
		HighSpeed
	End Enum

	Public Enum eMemLocation As Integer
		External
		Internal
		RamAddress
	End Enum

	' variables to test comms port number entered
	'The Array of Serial ports returned by exploring the system
	Private SerialPorts() As String

	' variable to check how many times we have tried a GetSector command
	Public G_Tries As Integer

	Private Const CHECKSUMSIZE As UShort = 1
	Private Const ECHOSIZE As Integer = 1

	''' <summary>
	''' Tags whose firmware version is below this get the 6-byte header.
	''' </summary>
	Private Const EIGHT_BYTE_COMMS As Single = 3.41 ' Firmware cut over for 8 byte command header

	' Standard baudrate for all communications with the G5 tag
	Private Const LOW_SPEED_BAUDRATE As Integer = 115200
	' High speed download baudrate - can be used for MCU programming or higher speed binary dump of contents post-test
	Private Const HIGH_SPEED_BAUDRATE As Integer = 460800

	' Need to have a receiving buffer large enough to accommodate G5 receiving buffer
	Private Const COMM_PORT_READ_BUFFER_SIZE As Integer = 40960

	''' <summary>
	''' Milliseconds, restarted for each command and each data stage.
	''' </summary>
	Private Const COMM_TIME_OUT As UShort = 2000   ' Two seconds

	''' <summary>
	''' Counts consecutive failures, not the total for an operation.
	''' </summary>
	Public Const COMMS_TRIES_LIMIT As Integer = 5

	Private Hold As Boolean
	Private SendingData As Boolean
	Private pHeaderSize As Short
	Private Talking As Boolean
	Private commfault As CommsResponse
	Private txcommfault As Boolean
	Private rxcommfault As Boolean
	Private uarttimeout As Boolean
	Friend pSystemBaudRate As eCommsSpeed ' actual serial comms speed in use ( may be different from G5/G6 processing clock but will always be a duplicate )

	Private pTagCommsSpeed As eCommsSpeed
	Private pSetSectorData As Byte()
	Private WithEvents CommsTimer As New System.Windows.Forms.Timer
	Private pSourceFileName As String
	Private pTagConnected As Boolean

	' when we are simply reading data from a binary file, we have also to prevent access to the EPROM updates and
	Private pBinaryFileConnected As Boolean

	Private pNoTag_Setup As Boolean

	' amount of data to acquire in Binary data acquisition ( may be left set and remain valid for all following data acquisitions )
	Private pRead_Size As Integer

	' indicates tg is busy
	Private pBusy As Boolean

	Public WithEvents Scomm As New SerialPort

	Public Sub New()
		Dim Item As String, i As Integer

		' Obtain all Serial ports and create a string of port Names if any avaiable
		i = 0
		' With no ports this gives an empty array of length 0.
		ReDim SerialPorts(My.Computer.Ports.SerialPortNames.Count - 1)
		For Each Item In My.Computer.Ports.SerialPortNames
			SerialPorts(i) = Item
			i = i + 1
		Next Item
	End Sub

	Public Function Initialise_Comms() As Boolean
		commPort = My.Settings.CommPort
		SendingData = False

		' Uses the port list captured at construction.
		If SerialPorts.Length = 0 Then
			MsgBox("No Comm Ports avaialable for communication with Tags", MsgBoxStyle.OkOnly)
			Exit Function
		End If

		Try
			' Setup Comms for Binary 
			With Scomm

				' Check if port is already open and close if necessary
				If .IsOpen Then .Close()

				.BaudRate = LOW_SPEED_BAUDRATE
				pSystemBaudRate = eCommsSpeed.LowSpeed
				.PortName = commPort
				.Parity = IO.Ports.Parity.None
				.DataBits = 8
				.Handshake = IO.Ports.Handshake.None
				.StopBits = IO.Ports.StopBits.One
				.RtsEnable = True
				.DtrEnable = True

				' only want to signal an event on the DataReceived if we have the full response in the buffer
				' initial setting - this will be changed during the data transfer process to accommodate the command response length
				' which will vary according to the data set requested
				.ReceivedBytesThreshold = 1
				' need a big enough buffer to accommodate an entire B6 data block + command response
				' also will accmmodate an entire G5-format sector.
				.ReadBufferSize = COMM_PORT_READ_BUFFER_SIZE
				' Comms port open
				.Open()

				' allow some time for the port to fully open
				Delay(50)
			End With
			Initialise_Comms = True
		Catch Err_Ex As Exception
			MsgBox(Err_Ex.Message, MsgBoxStyle.OkOnly)
			Initialise_Comms = False
		End Try
	End Function

	Public Sub CommStatusMSG(ByVal CommState As Boolean)

		' comms port status message
		With frmMDIMain.MDICommPortStatus
			If CommState = True Then
				.BackColor = System.Drawing.Color.Transparent
				.Text = "Comm Port Status: " & commPort
				.TextAlign = Drawing.ContentAlignment.MiddleRight
				.ForeColor = System.Drawing.Color.Black
				.LinkColor = System.Drawing.Color.Black
				.Spring = False

				' Buttons
				frmMDIMain.ToolStripButton1.Enabled = True
				frmMDIMain.ConnectToTag.Enabled = True
				frmMDIMain.Btn_Connect.Enabled = True
				frmMDIMain.Panel_Connect.Enabled = True
				frmMDIMain.lblConnect.Enabled = True
			Else
				.BackColor = System.Drawing.Color.Red
				.Text = "Comm Port Status: No Comm port found"
				.TextAlign = Drawing.ContentAlignment.MiddleRight
				.ForeColor = System.Drawing.Color.White
				.Spring = True
				.LinkColor = System.Drawing.Color.White

				' Disable Buttons
				frmMDIMain.ToolStripButton1.Enabled = False
				frmMDIMain.ConnectToTag.Enabled = False
				frmMDIMain.Btn_Connect.Enabled = False
				frmMDIMain.Panel_Connect.Enabled = False

				Dim frmCom As New frmCommports
				frmCom.ShowDialog()

			End If
		End With
	End Sub

	Public Function Connect(Optional ByVal QuickConnect As Boolean = False) As Boolean

		Dim msgstr As String

		' Returns True on failure. TagConnected stays False unless every step below succeeds.
		CloseAllForms()
		TagConnected = False
		cComms.SourceFileName = Nothing

		Comms_Recal(LOW_SPEED_BAUDRATE)
		ResetAllObjects(QuickConnect)

		' try and get the tag ID message
		If mdGlobals.cIDBlock.GetIDBlock() Then
			Return True
		End If

		msgstr = vbTab & "Tag version incorrect!" & vbCr & vbLf & "Host is only compatible with versions " & Format(TAG_VERSION_LOW_LIMIT, "#.0") & " to " & TAG_VERSION_HIGH_LIMIT
		' Accepted firmware range is 3.6 to 3.9.
		If cIDBlock.FirmwareVersionNo < TAG_VERSION_LOW_LIMIT Then
			MsgBox(msgstr)
			Return True
		ElseIf cIDBlock.FirmwareVersionNo > TAG_VERSION_HIGH_LIMIT Then
			MsgBox(msgstr)
			Return True
		End If

		If cIDBlock.IntegratedPopoff = True Then
			cReleaseTimer.GetRawTimer()
		End If

		' One byte read from internal memory; a nonzero value means the tag is still erasing.
		If cIDBlock.LazyErase Then
			pRead_Size = 1
			Dim B As Byte, Err As Integer
			' Check if the tag is busy before readind
			Err = SendcmdBinary(eTagCommands.GETSECTOR, cIDBlock.LazyEraseStateAddr, 1, eMemLocation.Internal, CommsType.RetrievingData)
			If Err <> CommsResponse.CommsOK Then
				MessageBox.Show("Error reading tag busy state, Please re-try", "Connection Issue", MessageBoxButtons.OK, MessageBoxIcon.Information)
				frmMDIMain.MDIStatus.Text = Nothing
				Return True
			Else
				B = G_binarybuffer(0)
			End If
			If B > 0 Then
				MessageBox.Show("Tag is busy erasing, Please try again Later", "Connection Issue", MessageBoxButtons.OK, MessageBoxIcon.Information)
				frmMDIMain.MDIStatus.Text = Nothing
				Return True
			End If
		End If

		' Take the tag out of deep sleep
		If cComms.WriteData(Nothing, G_LPM4_PW1, 0, eWriteOptions.Write_Validate) Then
			MessageBox.Show("Failed to force tag out of Deep Sleep - Please reconnect", "Connection Issue", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		End If
		If cComms.WriteData(Nothing, G_LPM4_PW2, 0, eWriteOptions.Write_Validate) Then
			MessageBox.Show("Failed to force tag out of Deep Sleep - Please reconnect", "Connection Issue", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Return True
		End If

		' Get Ram
		If cRam.GetRam() Then Return True

		' Get lifenote
		If cLifeNote.GetLifeNote Then Return True

		' get deploynote
		If Not QuickConnect Then
			' A tag newly reset to virgin state carries on even though GetDeployNote reported
			' failure.
			If cDeploynote.GetDeployNote() Then
				' a tag newly reset to virgin state carries on with the connection
				If cDeploynote.VirginTag = False Then Return True
			End If
		End If

		' check the extpointer sector
		If Not cDiary.DiaryPointerCheck("") Then
			' something is wrong with pointer sector 2
			Normal()
			Return True
		End If


		TagConnected = True
		BinaryFileConnected = False
		frmSummary.ShowSummary()
		If G_HostMode = eHostVersion.EngineeringMode Then
			cIDBlock.show()

			' display life note - and initialise dump to event log
			cLifeNote.Show()
		End If

		If cIDBlock.FirmwareVersionNo < 3.7 Then
			' G5 or G6 type- for older tags (pre-PDST) this is determined by logic based on the firwmare version
			If cIDBlock.TotalTagBytes <= (1024 * 1024 * 2) Then
				ConnectTag_Type = "G5"
			Else
				ConnectTag_Type = "G6"
			End If
		Else
			' For 3.7 and higher, the tag type will be identified in the hardware version member of the id-block
			If cIDBlock.HardwareVersionBit(clsIDBlock.eHardwareBits.ePDST) Then
				ConnectTag_Type = "PDST"
			ElseIf Not cIDBlock.HardwareVersionBit(clsIDBlock.eHardwareBits.eG6) Then
				ConnectTag_Type = "G5"
			Else
				ConnectTag_Type = "G6"
			End If
		End If

		Return False

	End Function

	''' <summary>
	''' The port is closed first because ReadBufferSize and PortName cannot be changed while it is
	''' open.
	''' </summary>
	Public Sub Comms_Recal(Optional ByVal B_Rate As Integer = LOW_SPEED_BAUDRATE)
		Scomm.Close()
		' Look up comm port in case restored from lastport
		commPort = My.Settings.CommPort
		HourGlass()
		System.Threading.Thread.Sleep(100)
		Normal()

		' close comms port - reopen to ensure correct setup
		With Scomm
			.PortName = commPort
			.BaudRate = B_Rate
			.Parity = IO.Ports.Parity.None
			.DataBits = 8
			.Handshake = IO.Ports.Handshake.None
			.StopBits = IO.Ports.StopBits.One
			.RtsEnable = True
			.DtrEnable = True
			System.Threading.Thread.Sleep(100)
			' only want to signal an event on the DataReceived if we have the full response in the buffer
			' initial setting - this will be changed during the data transfer process to accommodate the command response length
			' which will vary according to the data set requested
			.ReceivedBytesThreshold = 1
			' need a big enough buffer to accommodate an entire B6 data block + command response
			' also will accmmodate an entire G5-format sector.
			.ReadBufferSize = COMM_PORT_READ_BUFFER_SIZE

			' Comms port open
			.Open()
			' Clears any earlier timeout so the next command's wait is not ended at once.
			uarttimeout = False
			System.Threading.Thread.Sleep(100)
		End With

	End Sub

	Public Function SendcmdBinary(ByVal command As eTagCommands, ByVal address As Integer, ByVal SizeOrData As UShort, ByVal location As eMemLocation, ByVal CommType As CommsType) As CommsResponse
		Dim CommBuff() As Byte, Checksum As Byte, Byte_Mask As Byte
		Dim i As Integer, TempAddr As Integer

		' Bit 7 of the length high byte selects internal or RAM memory. A masked length of 32768
		' or more does not fit in that byte and throws.
		If location = eMemLocation.Internal Or location = eMemLocation.RamAddress Then
			Byte_Mask = &H80
		Else
			Byte_Mask = &H0
		End If

		With Scomm
			' if backwards compat with old style 6-byte commands, send single byte address,
			'     single byte data/size as lowbyte plus msg bit in upper byte
			' if forwards compat/or 3.41 + version, send 4-byte address, 2-byte length plus msg bit
			' the 8-byte commands are only supported on FW 3.41 + ( added to support the 64Mbit SST chip )
			' the new-style 'static-flag' commands are supported by a special sub
			pRead_Size = SizeOrData
			' GETID always uses the 6-byte form, whatever version cIDBlock holds. pHeaderSize is
			' both the header length and the offset of the command echo in the reply.
			If command = eTagCommands.GETID Or cIDBlock.FirmwareVersionNo < EIGHT_BYTE_COMMS Then
				pHeaderSize = 6
				' Example: GETSECTOR (&H55) at address &H432, 1 byte, internal, goes out as 55 32
				' 04 01 80 E2, with E2 the XOR of the first five bytes.
				ReDim CommBuff(5)
				CommBuff(0) = command

				' send the address of the datablock as a 16-bit number in command bytes 1 and 2
				TempAddr = address
				' Only the low 16 bits of the address are sent in this form. &H12345 goes out as
				' 45 23.
				For i = 1 To 2
					CommBuff(i) = TempAddr Mod 256
					' end result should be zero meaning TempAddr now holds only top 16-bits
					TempAddr = (TempAddr - CommBuff(i)) / 256
				Next i
				' fourth byte has no Byte_Mask as it does not represent a Data length
				CommBuff(3) = SizeOrData Mod 256
				CommBuff(4) = Int(SizeOrData / 256) + Byte_Mask
				' data transmission error checking
			Else
				' New style 8-byte command + response
				pHeaderSize = 8
				ReDim CommBuff(7)
				CommBuff(0) = command

				' send the address of the datablock as a 32-bit number in command bytes 1 to 4
				TempAddr = address
				' Little-endian 32-bit address in bytes 1 to 4.
				For i = 1 To 4
					CommBuff(i) = TempAddr Mod 256
					' end result should be zero meaning TempAddr now holds only top 16-bits
					TempAddr = (TempAddr - CommBuff(i)) / 256
				Next i
				' sixth byte has no Byte_Mask as it does not represent a Data length
				CommBuff(5) = SizeOrData Mod 256
				CommBuff(6) = CByte(Int(SizeOrData / 256)) + Byte_Mask
				' data transmission error checking
			End If
			Dim Count As Integer
			For Count = 0 To UBound(CommBuff) - 1
				Checksum = Checksum Xor CommBuff(Count)
			Next Count
			CommBuff(UBound(CommBuff)) = Checksum

			' COMMSTIMEOUT...
			CommsTimer.Enabled = False
			CommsTimer.Interval = COMM_TIME_OUT
			CommsTimer.Enabled = True

			If CommType = CommsType.RetrievingData Then
				' Echoed header, command echo, data and checksum. Example: 8-byte header and 256
				' data bytes give 1 + 8 + 256 + 1 = 266 bytes.
				.ReceivedBytesThreshold = ECHOSIZE + pHeaderSize + SizeOrData + CHECKSUMSIZE
			Else
				.ReceivedBytesThreshold = ECHOSIZE + pHeaderSize
			End If
			' Drops stale bytes so the threshold counts only this reply.
			.DiscardInBuffer()
			.Write(CommBuff, 0, pHeaderSize)

			' Reset before waiting; the DataReceived handler or the timer tick overwrites it.
			commfault = CommsResponse.CommsOK
			Hold = True

			' The timeout is a Windows Forms timer, so it can only fire because this loop pumps
			' messages. uarttimeout must already be False, or the wait ends at once while
			' commfault still reads CommsOK.
			Do
				'now wait for the command reply
				My.Application.DoEvents()
			Loop While Not uarttimeout AndAlso Hold
			CommsTimer.Enabled = False
		End With

		SendcmdBinary = commfault

	End Function

	''' <summary>
	''' Appends an XOR checksum to Sdata, and because Sdata is ByRef the caller's array grows by one
	''' byte. Waits for the tag's reply, for at least Sdata.Length waiting bytes, or for the
	''' timeout.
	''' </summary>
	Public Function SenddataBinary(ByRef Sdata() As Byte) As CommsResponse

		Dim i As Integer
		Dim Checksum As Byte
		For i = 0 To Sdata.GetUpperBound(0)
			Checksum = Checksum Xor Sdata(i)
		Next i
		ReDim Preserve Sdata(Sdata.GetUpperBound(0) + CHECKSUMSIZE)
		Sdata(Sdata.GetUpperBound(0)) = Checksum

		With Scomm
			.DiscardInBuffer()

			CommsTimer.Interval = COMM_TIME_OUT
			CommsTimer.Enabled = True

			' Wait for the response. 
			' We have to ensure that correct no of bytes arrived at the port before removing from buffer
			.ReceivedBytesThreshold = Sdata.Length + 1
			.DiscardInBuffer()
			.Write(Sdata, 0, Sdata.Length)
			commfault = CommsResponse.CommsOK
			Hold = True
			Do
				My.Application.DoEvents()
			Loop While Not uarttimeout AndAlso Hold AndAlso (.BytesToRead < (Sdata.Length))
			CommsTimer.Enabled = False
		End With

		SenddataBinary = commfault

	End Function

	''' <summary>
	''' Returns False when the bytes, including their trailing XOR checksum, XOR to zero, so False
	''' means the data is intact.
	''' </summary>
	Public Function ValidateCheckSum(ByRef Data() As Byte) As Boolean
		Dim i As Integer
		Dim Checksum As Byte
		For i = 0 To UBound(Data)
			Checksum = Checksum Xor Data(i)
		Next i

		If Checksum = 0 Then
			ValidateCheckSum = False
		Else
			ValidateCheckSum = True
		End If
	End Function

	''' <summary>
	''' Runs each time bytes arrive, on the serial port's event thread. A reply holds the echoed
	''' command header (pHeaderSize bytes), one more copy of the command byte, then for reads the
	''' data and its XOR checksum. Nothing is read until the threshold set by the sender has been
	''' reached.
	''' </summary>
	Private Sub Scomm_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles Scomm.DataReceived
		Static SavedCommand As Byte
		On Error GoTo L0

		Dim CommsBytesToRead As Integer = Scomm.BytesToRead

		' Dont read the port if not got enough bytes....
		If CommsBytesToRead < Scomm.ReceivedBytesThreshold Or CommsBytesToRead < 7 Then
			Exit Sub
		End If
		ReDim G_binarybuffer(CommsBytesToRead - 1)

		' Read the incoming cmd packet
		Scomm.Read(G_binarybuffer, 0, CommsBytesToRead)
		If SendingData = False Then
			Select Case G_binarybuffer(0)
				Case eTagCommands.GETID, eTagCommands.GETSECTOR
					If G_binarybuffer(0) = G_binarybuffer(pHeaderSize) Then
						' Moves the data and its checksum down to index 0. With an 8-byte header
						' and pRead_Size 256, bytes 9 to 265 become bytes 0 to 256.
						Array.ConstrainedCopy(G_binarybuffer, pHeaderSize + ECHOSIZE, G_binarybuffer, 0, pRead_Size + CHECKSUMSIZE)
						Array.Resize(G_binarybuffer, pRead_Size + CHECKSUMSIZE)

						' check data integrity - if alright, remove the trailing checksum
						If cComms.ValidateCheckSum(G_binarybuffer) = False Then
							Array.Resize(G_binarybuffer, pRead_Size)
						Else
							commfault = CommsResponse.DataReceivedError
						End If
					Else
						commfault = CommsResponse.CommandNotKnown
					End If
					Hold = False
				Case eTagCommands.WRITEFLASH
					If G_binarybuffer(0) = G_binarybuffer(pHeaderSize) Then
						' Keeps the WRITEFLASH command byte across events, because the tag's reply
						' to the data block must end with it.
						SavedCommand = G_binarybuffer(0)
						SendingData = True
						' The data block goes out from inside this handler, and the tag's answer
						' to it is handled by the SendingData branch below.
						SenddataBinary(pSetSectorData)
					Else
						commfault = CommsResponse.CommandNotKnown
						Hold = False
					End If
				Case eTagCommands.SETBAUDRATE, eTagCommands.WRITEDIARY, eTagCommands.RAMWRITE, eTagCommands.SPECIAL
					' Force timeout in case of a bad baudrate cmd or MCU ram-write cmd that doesnt contain a data check
					Hold = False
				Case Else
			End Select
		Else
			' Second stage of a flash write: the last byte of the reply must match the saved
			' command byte.
			If G_binarybuffer(G_binarybuffer.GetUpperBound(0)) <> SavedCommand Then commfault = CommsResponse.DataTransmissionError
			SendingData = False
			Hold = False
		End If
		Exit Sub

L0:
		MessageBox.Show(Err.Description)
	End Sub

	''' <summary>
	''' Drops any partial reply so its bytes are not counted toward the next command's threshold.
	''' </summary>
	Private Sub CommsTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommsTimer.Tick
		' Time Out Call back
		CommsTimer.Enabled = False
		uarttimeout = True
		commfault = CommsResponse.CommsTimeOut
		Hold = False
		If Scomm.IsOpen Then Scomm.DiscardInBuffer()

	End Sub

	''' <summary>
	''' Returns True on failure. Reads pagecount blocks of Size bytes into buffer, which is
	''' re-created to hold pagecount * Size bytes.
	''' </summary>
	Public Function GetSectorBlockBinary(ByVal comment As String, ByVal FlashAddress As Integer, ByVal Size As UShort, ByVal pagecount As Integer, ByVal location As eMemLocation, ByRef buffer() As Byte) As Boolean
		Dim m As Integer, Addr As Integer, Y As Integer, pTab As Integer

		pBusy = True

		HourGlass()

		G_Tries = 0

		' Set the buffer ready to accommodate all pages of call
		ReDim buffer(pagecount * Size - 1)

		For m = 0 To pagecount - 1
			' external flash addresses are sent to the tag in terms of PAGEs
			Addr = FlashAddress + m * Size
			' External addresses are sent as page numbers. With 512 bytes per page, block 3 of
			' 8192 bytes from address 0 goes out as page 48. The quotient is rounded to an
			' Integer, so addresses should fall on whole pages.
			If location = eMemLocation.External Then Addr = Addr / cIDBlock.BytesPerPage

			cComms.ReadSize = Size
			If comment <> Nothing Then
				frmMDIMain.MDIStatus.Text = comment & "Block " & Str(m + 1) & " of" & Str(pagecount) & " ( Attempt " & G_Tries + 1 & " of " & COMMS_TRIES_LIMIT & " )"
			End If

			If cComms.SendcmdBinary(eTagCommands.GETSECTOR, Addr, Size, location, CommsType.RetrievingData) <> CommsResponse.CommsOK Then
				' Reattempt the Block
				G_Tries = G_Tries + 1
				If G_Tries >= COMMS_TRIES_LIMIT Then
					GeneralError(comment & " failed !")
					frmMDIMain.MDIStatus.Text = Nothing
					Normal()
					pBusy = False
					Return True
				End If
				GeneralError()
				' Repeats the same block. G_Tries is cleared after each good block, so the limit
				' counts consecutive failures of one block.
				m = m - 1
			Else
				'Add the data to the big Sector Buffer
				For Y = 0 To Size - 1
					buffer(pTab + Y) = G_binarybuffer(Y)
				Next Y
				pTab = pTab + Size
				G_Tries = 0
			End If
		Next m
		frmMDIMain.MDIStatus.Text = Nothing
		Normal()
		pBusy = False
		Return False
	End Function

	''' <summary>
	''' Returns True on failure. databuffer must hold PageCount * Size bytes. Each block is written,
	''' then read back and compared byte by byte.
	''' </summary>
	Public Function WriteData(ByVal comment As String, ByVal Addr As Integer, ByVal Size As UShort, ByVal PageCount As Integer, ByVal Location As eMemLocation, ByRef databuffer() As Byte) As Boolean
		Dim m As Integer, Y As Integer, SectorAddr As Integer
		Dim SDATA(Size - 1) As Byte, CheckBuffer(Size - 1) As Byte
		pBusy = True
		HourGlass()

		G_Tries = 0
		For m = 0 To PageCount - 1
			SectorAddr = Addr + m * Size
			If Location = eMemLocation.External Then SectorAddr = SectorAddr / cIDBlock.BytesPerPage
			Array.ConstrainedCopy(databuffer, (m * Size), SDATA, 0, Size)

			' The DataReceived handler sends this block once the tag echoes WRITEFLASH.
			cComms.SetSectorData = SDATA
			If comment <> Nothing Then
				frmMDIMain.MDIStatus.Text = comment & Str(m + 1) & " of" & Str(PageCount) & " (Attempt " & G_Tries + 1 & " of " & COMMS_TRIES_LIMIT & ")"
			End If
			' Size + 1 covers the block plus the checksum byte that SenddataBinary appends.
			If cComms.SendcmdBinary(eTagCommands.WRITEFLASH, SectorAddr, Size + 1, Location, CommsType.SendingData) <> CommsResponse.CommsOK Then
				G_Tries = G_Tries + 1
				If G_Tries >= COMMS_TRIES_LIMIT Then
					GeneralError(comment & " failed")
					frmMDIMain.MDIStatusStrip.Text = Nothing
					Normal()
					pBusy = False
					Return True
				Else
					GeneralError()
					m = m - 1
				End If
			Else
				G_Tries = 0
				' Passes the byte address; GetSectorBlockBinary makes the page conversion itself
				' and resets G_Tries.
				If GetSectorBlockBinary("Validating last write ", Addr + m * Size, Size, 1, Location, CheckBuffer) Then
					Return True
				Else
					For Y = 0 To CheckBuffer.GetUpperBound(0)
						If CheckBuffer(Y) <> SDATA(Y) Then
							MsgBox("Write failed to validate")
							frmMDIMain.MDIStatusStrip.Text = Nothing
							Normal()
							pBusy = False
							Return True
						End If
					Next Y
				End If
			End If

		Next
		frmMDIMain.MDIStatus.Text = Nothing
		Normal()
		pBusy = False
		WriteData = False

	End Function

	''' <summary>
	''' Returns True on failure. RamData travels in the header length field, so there is no separate
	''' data stage.
	''' </summary>
	Public Function WriteData(ByVal comment As String, ByVal RamAddress As Integer, ByVal RamData As UShort, ByVal ReadBack As eWriteOptions) As Boolean

		Dim retval As Integer

		pBusy = True

		HourGlass()

		G_Tries = 0
		Do
			If comment <> Nothing Then
				frmMDIMain.MDIStatus.Text = comment & " (Attempt " & G_Tries + 1 & " of " & COMMS_TRIES_LIMIT & ")"
			End If

			' With External the 0x80 memory bit is not added, so all 16 bits of RamData reach the
			' tag.
			retval = cComms.SendcmdBinary(eTagCommands.RAMWRITE, RamAddress, RamData, eMemLocation.External, CommsType.SendingData)
			If retval <> CommsResponse.CommsOK Then
				G_Tries = G_Tries + 1
				If G_Tries >= COMMS_TRIES_LIMIT Then
					GeneralError(comment & " failed")
					frmMDIMain.MDIStatus.Text = Nothing
					Normal()
					pBusy = False
					Return True
				End If
				' go through loop again
				GeneralError()
			End If
		Loop Until retval = CommsResponse.CommsOK

		' validate that write was correctly made
		If ReadBack = eWriteOptions.Write_Validate Then
			Dim readsz As UShort = 2US
			' if setting High-byte to zero, just check the lower byte
			If (RamData And &HFF00US) = 0US Then
				readsz = 1US
			End If
			Dim ramreadback(readsz - 1) As Byte
			Dim testval As UShort
			' allow a tick to prevent corrupt coms when fast-reading the ram
			Delay(100)
			If GetSectorBlockBinary("Validating RAM write ", RamAddress, readsz, 1, eMemLocation.RamAddress, ramreadback) Then
				frmMDIMain.MDIStatus.Text = Nothing
				Normal()
				pBusy = False
				Return True
			End If
			testval = ramreadback(0)
			' Low byte first, so &H0102 comes back as 02 01.
			If readsz = 2US Then testval = testval + ramreadback(1) * 256US
			If testval <> RamData Then
				MsgBox("Error in writing to ram, please retry")
				frmMDIMain.MDIStatus.Text = Nothing
				Normal()
				pBusy = False
				Return True
			End If
		End If

		frmMDIMain.MDIStatus.Text = Nothing
		Normal()
		pBusy = False
		Return False

	End Function

	Public Sub GeneralError(Optional ByVal errmsg As String = Nothing)
		Dim Form As System.Windows.Forms.Form

		' if certain forms are up, impossible to generate an errormsg
		For Each Form In My.Application.OpenForms
			' While these forms are open, errors are cleared without any message.
			If Form.Tag Is "CLOCK" Or Form.Tag Is "CLOCKSET" Or Form.Tag Is "VIEWSENSORS" Then
				txcommfault = False
				rxcommfault = False
				uarttimeout = False
				commfault = CommsResponse.CommsOK
				Exit Sub
			End If
		Next Form

		' A call without a message is a retry: the flags are cleared so the next wait starts
		' clean.
		If errmsg = Nothing Then
			' clear all flags if called via a retry ( error message passed as NULL string )
			txcommfault = False
			rxcommfault = False
			uarttimeout = False
			commfault = CommsResponse.CommsOK
		Else
			' generate a message box 
			errmsg = vbCrLf & errmsg
			If txcommfault = True Then
				MsgBox("Command error" & vbCrLf & errmsg, MsgBoxStyle.Exclamation, Nothing)
				txcommfault = False
			ElseIf rxcommfault = True Then
				MsgBox("Error in received data" & vbCrLf & errmsg, MsgBoxStyle.Exclamation, Nothing)
				rxcommfault = False
			End If

			If uarttimeout = True Then
				MsgBox("Time out error ! Check connections and power" & vbCrLf & errmsg, MsgBoxStyle.Exclamation, Nothing)
				uarttimeout = False
			End If
			commfault = CommsResponse.CommsOK
		End If
		frmMDIMain.MDIStatus.Text = Nothing
	End Sub

	''' <summary>
	''' Returns True on failure. File order is ID block, RAM, life note, the whole flash, then
	''' calibration tables.
	''' </summary>
	Public Function BinaryImage(ByVal binfn As String) As Boolean

		Dim binwr As System.IO.BinaryWriter, binfs As System.IO.FileStream, buffer() As Byte, m As Integer, blocksize As Integer
		blocksize = G_DOWNLOAD_BLOCK_SIZE

		SetLastFolder(binfn)
		' open the binary file
		binfs = New System.IO.FileStream(binfn, IO.FileMode.Create)
		binwr = New System.IO.BinaryWriter(binfs)

		' idblock, ram and lifenote binary images are the same whether from binary dump or reading the instance in RAM 
		' while extpointer can be reconstructed, the actual programmed contents of DeploymentNote and Diary entries and the location
		' of the pointers cannot, hence we need to read the tag content for this part
		' this information will also be available for examination in the binary format
		' if summarising only from a binary output, the summary report generated will be identical to that on the active tag.
		' Created binary images can be reloaded into MSP430 EPROM

		cIDBlock.BinDump(binwr)
		cRam.BinDump(binwr)
		cLifeNote.BinDump(binwr)

		' dump contents of flash - larger blocksize on higher speed comm rates
		If Me.TagCommsSpeed = eCommsSpeed.HighSpeed Then
			' The largest reply is then 1 + 8 + 32768 + 1 = 32778 bytes, which fits the 40960-byte
			' read buffer.
			blocksize = G_DOWNLOAD_BLOCK_SIZE_HIGHSPEED
			If Me.SetSystemBaudRate(eCommsSpeed.HighSpeed) Then
				binwr.Close()
				Return True
			End If
		End If
		ReDim buffer(blocksize - 1)

		' Example: 2,097,152 total bytes in 32768-byte blocks gives 64 blocks, numbered 0 to 63.
		For m = 0 To CInt(cIDBlock.TotalTagBytes / blocksize) - 1
			frmMDIMain.MDIStatus.Text = "Creating binary image - block " & m & " of " & cIDBlock.TotalTagBytes / blocksize
			' get the next data block - use buffer as a temporary holding mechanism
			If GetSectorBlockBinary(Nothing, m * blocksize, blocksize, 1, eMemLocation.External, buffer) Then
				' reset status bar
				frmMDIMain.MDIStatus.Text = Nothing
				MessageBox.Show("Problem creating binary image, please remove and replace tag")
				' abort creation of binary file
				binwr.Close()
				Return True
			End If
			' write the data block to the binary file
			binwr.Write(buffer)
		Next m

		' Back to low speed before the calibration tables are read.
		If Me.SystemBaudRate = eCommsSpeed.HighSpeed Then
			If Me.SetSystemBaudRate(eCommsSpeed.LowSpeed) Then
				MessageBox.Show("Problem creating binary image, please remove and replace tag")
				' abort creation of binary file
				binwr.Close()
				Return True
			End If
		End If

		' dump Calibration tables
		Try
			' A failure here shows a message, but the image is still kept and False returned.
			If cCalTables.Get_Cal_Tables() Then
				Throw New ArgumentException("Could not read Calibration tables from tag")
			End If
			cCalTables.BinDump(binwr)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Error creating binary image", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		End Try

		binwr.Close()
		Form_Disable(True)
		Return False

	End Function

	Public Function NumberOfPortsAvailable() As Integer
		NumberOfPortsAvailable = SerialPorts.Length
	End Function

	''' <summary>
	''' Leaves the port closed with PortName changed either way. Comms_Recal reads the name from
	''' settings again.
	''' </summary>
	Public Function Check_Port(ByVal PortNo As String) As Boolean

		Scomm.Close()
		Scomm.PortName = PortNo

		Try
			Scomm.Open()
			Scomm.Close()
			Check_Port = True
		Catch ex As Exception
			Check_Port = False
		End Try
	End Function

	''' <summary>
	''' Returns True on failure. The tag is told first, at the current rate, and the host changes
	''' speed only after that command succeeds. On failure the host stays at its old rate.
	''' </summary>
	Public Function SetSystemBaudRate(ByVal rate As eCommsSpeed) As Boolean
		Dim desired_rate As UShort = 0

		If rate = eCommsSpeed.HighSpeed Then desired_rate = 1

		' Length field 0 asks for low speed and 1 for high speed.
		If cComms.SendcmdBinary(eTagCommands.SETBAUDRATE, 0, desired_rate, eMemLocation.External, CommsType.SendingData) <> CommsResponse.CommsOK Then
			' Clears the timeout so the next command's wait is not ended at once.
			uarttimeout = False
			Return True
		End If
		If rate = eCommsSpeed.HighSpeed Then
			Scomm.BaudRate = HIGH_SPEED_BAUDRATE
			pSystemBaudRate = eCommsSpeed.HighSpeed
		Else
			Scomm.BaudRate = LOW_SPEED_BAUDRATE
			pSystemBaudRate = eCommsSpeed.LowSpeed
		End If
		Return False
	End Function

	Public ReadOnly Property SystemBaudRate() As eCommsSpeed
		Get
			Return pSystemBaudRate
		End Get
	End Property

	Public Property TagCommsSpeed() As eCommsSpeed
		Get
			Return pTagCommsSpeed
		End Get
		Set(ByVal Value As eCommsSpeed)
			pTagCommsSpeed = Value
		End Set
	End Property

	Public Property SetSectorData() As Byte()
		Get
			Return pSetSectorData
		End Get
		Set(ByVal value As Byte())
			pSetSectorData = value
		End Set
	End Property

	Public Property SourceFileName() As String
		Get
			Return pSourceFileName
		End Get
		Set(ByVal value As String)
			pSourceFileName = value
		End Set
	End Property

	Public Property TagConnected() As Boolean
		Get
			Return pTagConnected
		End Get
		Set(ByVal value As Boolean)
			pTagConnected = value
		End Set
	End Property

	Public Property BinaryFileConnected() As Boolean
		Get
			Return pBinaryFileConnected
		End Get
		Set(ByVal value As Boolean)
			pBinaryFileConnected = value
		End Set
	End Property

	Public Property NoTag_Setup() As Boolean
		Get
			Return pNoTag_Setup
		End Get
		Set(ByVal value As Boolean)
			pNoTag_Setup = value
		End Set
	End Property

	Public Property ReadSize() As Integer
		Get
			Return pRead_Size
		End Get
		Set(ByVal value As Integer)
			pRead_Size = value
		End Set
	End Property

	Public ReadOnly Property Busy() As Boolean
		Get
			Return pBusy
		End Get
	End Property

End Class
