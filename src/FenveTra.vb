''' <summary>
''' Holds the shared serial-link state and command functions for talking to a bootloader through
''' BOXboot.dll, plus small hex, bit and path helpers and INI-file API declarations. Every device
''' command builds a byte array and passes its first element to SendGetPacket on
''' PicBootS.PortHandle, so that field must hold an open port handle before any command function
''' runs. WriteRangeDevMem walks the module-level DataBuff frame by frame, adds a command and a
''' 3-byte address to each frame, and updates MainForm's progress bar and status text. ReadVersion,
''' EraseMem and CRC_FLASH each send a two-byte command and read their result back out of the same
''' array. The conversion helpers keep no state.
''' </summary>
Module FenveTra
    Public hComPort As Integer
    Public PicBootS As PICBOOT
    Public bpic As PIC
    Public MyFlag As Byte
    Public TimeOutFlag As Byte
    Public AbortFlag As Byte
    Public MD5() As Byte
    Public DataBuff() As Byte
    Public DataPacket(256) As Byte
    Public BuffLen() As Integer
    Public BuffL As Integer
    Public IniFile As String
    Public FilePath As String

    ''' <summary>
    ''' Device address of the first frame written by WriteRangeDevMem.
    ''' </summary>
    Private Const FlashStart As Short = &H800 '0x0800
    ''' <summary>
    ''' Each frame takes 132 bytes from DataBuff, and each send is this length plus the 5 header
    ''' bytes.
    ''' </summary>
    Private Const BlockLen As Short = 132
    ''' <summary>
    ''' Each frame moves the device address forward by only 128, although it takes 132 bytes from
    ''' DataBuff.
    ''' </summary>
    Private Const FBlockLen As Short = 128

    Declare Sub Sleep Lib "kernel32" (ByVal mSec As Integer)

    Structure PICBOOT
        Dim PortHandle As Integer ' ID do porto
        Dim BitRate As Integer
        Dim CommPort As String
        Dim CommTimeOut As Integer
    End Structure

    Structure PIC
        Dim BootCmd As Byte
        Dim BootDatLen As Byte
        Dim BootAddr As Integer
        Dim BytesPerBlock As Byte
        Dim BytesPerAddr As Byte
        Dim MaxRetrys As Short
    End Structure


    Public mintCurFrame1 As Short
    Public mintCurFrame2 As Short

    Declare Function DllVer Lib "BOXboot.dll" () As Short 'version(DLL)

    Declare Function UnixCrypt_MD5 Lib "BOXboot.dll" (ByVal pw As String, ByVal salt As String, ByRef PacketData As Byte) As Short 'MD5

    Declare Function OpenBOX Lib "BOXboot.dll" (ByVal ComPort As String, ByVal BitRate As Integer, ByVal ReadTimeOut As Integer) As Integer 'porta série

    Declare Function CloseBOX Lib "BOXboot.dll" (ByVal hComPort As Integer) As Short 'porta série fechar

    Declare Function SendPacket Lib "BOXboot.dll" (ByVal hComPort As Integer, ByRef PacketData As Byte, ByVal NumOfBytes As Short) As Short 'enviar pacote

    Declare Function GetPacket Lib "BOXboot.dll" (ByVal hComPort As Integer, ByRef PacketData As Byte, ByVal NumOfBytesLim As Short) As Short ' receber pacote

    Declare Function SendGetPacket Lib "BOXboot.dll" (ByVal hComPort As Integer, ByRef PacketData As Byte, ByVal NumOfBytes As Short, ByVal NumOfBytesLim As Short) As Short 'enviar e receber pacote

    Declare Function Set_RTS Lib "BOXboot.dll" (ByVal hComPort As Integer) As Short 'controlar o Pin EN

    Declare Function Clr_RTS Lib "BOXboot.dll" (ByVal hComPort As Integer) As Short ' controlar Pin EN do daughterboard

    Declare Function Get_CTS Lib "BOXboot.dll" (ByVal hComPort As Integer) As Short 'recebe dados da comch1

    Function WriteRangeDevMem(ByRef SenDatLenght As Integer) As Short

        ' This local array hides the module-level DataPacket, so writes never touch the shared
        ' one.
        Dim DataPacket(136) As Byte
        Dim StartAddr As Integer
        Dim i As Byte
        Dim FrameCounter As Integer
        Dim Responformat As Short

        ' Resets the abort state on entry, so an earlier abort does not stop a new write. The loop
        ' stops early only if AbortFlag reads 0 after DoEvents has run the UI's events.
        AbortFlag = 1

        ' Returns 1 when every frame is sent, 0 or a negative reply code when a send gets no reply
        ' or fails, and -100 when aborted.
        WriteRangeDevMem = 1

        FrameCounter = 0
        StartAddr = FlashStart ''0x0800

        ' Caps how many DataBuff bytes are framed. The cap is also used as the progress bar's
        ' maximum.
        If SenDatLenght > &H1F3FF Then
            SenDatLenght = &H1F3FF
        End If

        MainForm.ProgressBar.Maximum = SenDatLenght
        MainForm.ProgressBar.Value = 0

        Do While FrameCounter < SenDatLenght
            Application.DoEvents()
            If AbortFlag = 0 Then
                If WriteRangeDevMem = -101 Then
                    Exit Do
                End If
                WriteRangeDevMem = -100
                Exit Do
            End If

            ' The header is command 0x02 and 0x40, then StartAddr low byte first. For 0x800 the
            ' address bytes are 0x00, 0x08, 0x00.
            DataPacket(0) = &H2
            DataPacket(1) = &H40
            DataPacket(2) = StartAddr And &HFF
            DataPacket(3) = (StartAddr And &HFF00) \ 256
            DataPacket(4) = (StartAddr And &HFF0000) \ 65536

            ' DataBuff holds whole frames (ButtLOADF_Click sizes it so): with a length of 200, the
            ' last frame reads up to index 263, where the tail is zeros.
            For i = 0 To 131
                DataPacket(i + 5) = DataBuff(i + FrameCounter)
            Next i

            ' Sends 137 bytes, which is exactly DataPacket(0) to DataPacket(136). No reply (0) or a
            ' negative one ends the write and becomes the return value.
            Responformat = SendGetPacket(PicBootS.PortHandle, DataPacket(0), BlockLen + 5, 10)
            If Responformat <= 0 Then
                WriteRangeDevMem = Responformat
                Exit Do
            End If

            MainForm.StatusBar1.Items.Item(1).Text = "Writing: " & CStr(StartAddr)
            ' Example: after the first frame, the next frame reads DataBuff(132..263) and is sent
            ' to address 0x880.
            FrameCounter += BlockLen
            StartAddr += FBlockLen
            ' The last frame can push FrameCounter past the maximum. Min keeps Value within range.
            MainForm.ProgressBar.Value = Math.Min(FrameCounter, MainForm.ProgressBar.Maximum)

        Loop

    End Function

    Function ReadVersion() As String
        Dim Packet(10) As Byte
        Dim Rdata As Short

        ' Only Packet(0) and Packet(1) are sent. The array is 11 bytes so that a reply of up to 10
        ' bytes fits.
        Packet(0) = &H0
        Packet(1) = &H2
        Packet(2) = &H0
        Packet(3) = &HA
        Packet(4) = &H0

        Rdata = SendGetPacket(PicBootS.PortHandle, Packet(0), 2, 10)
        If Rdata <= 0 Then
            ReadVersion = vbNullString  'Erro na comunicação
        Else
            ' The "v0" prefix is fixed, so a major byte of 10 gives "v010.x".
            ReadVersion = "v0" & Packet(3) & "." & Packet(2)  'v09.7 Versão
        End If

    End Function

    Function EraseMem() As Short
        Dim Packet(10) As Byte
        Dim Rdata As Short

        ' Command 0x01 with the same two-byte framing as ReadVersion. The raw SendGetPacket result
        ' is returned unchanged, so 0 or a negative value means no reply or a failed reply.
        Packet(0) = &H1
        Packet(1) = &H2
        Packet(2) = &H0
        Packet(3) = &H8
        Packet(4) = &H0
        Rdata = SendGetPacket(PicBootS.PortHandle, Packet(0), 2, 10)
        EraseMem = Rdata

    End Function

    Function CRC_FLASH() As String
        Dim Packet(10) As Byte
        Dim Rdata As Short

        Packet(0) = &H3
        Packet(1) = &H2
        Packet(2) = &H0
        Packet(3) = &H8
        Packet(4) = &H0
        Rdata = SendGetPacket(PicBootS.PortHandle, Packet(0), 2, 10)
        If Rdata <= 0 Then
            CRC_FLASH = vbNullString
        Else
            ' The first two reply bytes give four hex digits. For example, 0x1A and 0x05 give
            ' "1A05".
            CRC_FLASH = IntToHex2(Packet(0)) & IntToHex2(Packet(1))
        End If
    End Function
    Function Dec2Bin(ByRef MyByte As Byte) As String
        Dim myb As Short
        Dim i As Integer
        Dim MyDec As Short

        Dec2Bin = ""
        MyDec = MyByte
        ' Subtracts each power of two from 128 down to 1 and writes a 1 wherever it fits, so the
        ' result is always 8 characters. For example, 5 gives "00000101".
        For i = 7 To 0 Step -1
            myb = MyDec - 2 ^ i
            If myb < 0 Then
                Dec2Bin = Dec2Bin & "0"
            Else
                MyDec = myb
                Dec2Bin = Dec2Bin & "1"
            End If
        Next i
    End Function

    Function Dec2Hex(ByRef MyInteger As Object, ByRef MyWidth As Object) As String
        Dim MySStr As String
        Dim myWid As Integer
        Dim myInt As Integer

        myWid = CInt(MyWidth)
        myInt = CInt(MyInteger)
        MySStr = Hex(myInt)
        ' Too many digits keeps only the rightmost myWid digits, and too few pads with zeros on
        ' the left. For example, 0x1234 at width 2 gives "34", and 0xA at width 4 gives "000A".
        If Len(MySStr) > myWid Then
            Dec2Hex = Mid(MySStr, Len(MySStr) - myWid + 1, myWid)
        Else
            Do While Len(MySStr) <> myWid
                MySStr = "0" & MySStr
            Loop
            Dec2Hex = MySStr
        End If
    End Function

    Function HexToInt(ByRef strMyString As String) As Integer
        HexToInt = 0
        ' Text that will not convert leaves the preset 0 as the result.
        On Error Resume Next
        HexToInt = CInt("&h" & strMyString)
    End Function

    Function IntToHex2(ByRef myval As Byte) As String
        Dim temp As String
        temp = Hex(myval)
        If Len(temp) = 1 Then temp = "0" & temp
        IntToHex2 = temp
    End Function
    Function IntToHex4(ByRef myval As Short) As String
        Dim temp As String
        ' Hex of a Short gives at most 4 digits, and a negative value such as -1 gives "FFFF".
        temp = Hex(myval)
        Do While Len(temp) < 4
            temp = "0" & temp
        Loop
        IntToHex4 = temp
    End Function
    Function IntToHex8(ByRef myval As Integer) As String
        Dim temp As String
        temp = Hex(myval)
        Do While Len(temp) < 8
            temp = "0" & temp
        Loop
        IntToHex8 = temp
    End Function
    Function MD5_bytes(ByRef Data() As Byte, ByRef Length As Integer) As String
        ' The MD5 of the first Length bytes of Data, two hex digits a byte.
        MD5_bytes = ""
        For Each b As Byte In System.Security.Cryptography.MD5.Create().ComputeHash(Data, 0, Length)
            MD5_bytes = MD5_bytes & IntToHex2(b)
        Next
    End Function
    Function RotBit(ByRef myval As Byte) As String
        Dim a As Byte
        Dim b As Byte
        ' Swaps the two nibbles. For example, 0x3C gives a = 3 and b = 0xC0, so the result is
        ' "C3".
        a = CByte((myval And &HF0S) / 16)
        b = CByte((myval And &HFS) * 16)
        RotBit = IntToHex2(a + b)
    End Function

    Function LongToInteger(ByRef X As Integer) As Short
        Dim lngTemp As Integer
        ' Keeps the low 16 bits and reads them as signed. For example, 40000 becomes -25536, and
        ' 0x1FFFF becomes -1.
        lngTemp = X And &HFFFF
        If lngTemp > 32767 Then
            lngTemp -= 65536
        End If
        LongToInteger = lngTemp
    End Function

    Function MakePath(drv As String, subdir As String) As String
        ' Strips trailing backslashes from drv and leading ones from subdir, so exactly one
        ' separator joins them. For example, "C:\\" and "\data" give "C:\data", and an empty drv
        ' gives "\data".
        Do While Right(drv, 1) = "\"
            drv = Left(drv, Len(drv) - 1)
        Loop
        Do While Left(subdir, 1) = "\"
            subdir = Mid(subdir, 2)
        Loop
        MakePath = drv & "\" & subdir


    End Function

    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationname As String, ByVal lpKeyName As String, ByVal lsString As String, ByVal lplFilename As String) As Integer

    Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationname As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer

    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationname As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

End Module
