' Shared helpers for a Windows CE / Pocket PC program. Module-level fields hold device facts that
' the functions fill in as side effects, such as the OEM string, OS version, input language and
' drive name. Platform calls into coredll.dll supply memory, disk, system parameters and kernel IO
' control. A trial check derives a number from the device owner name: GetOwner reads it from the
' registry, CreateSerial turns its first six characters into a digit string, and chequeotrial
' compares part of that string with one stored registry value and counts runs in another. The
' remaining helpers reset the device after confirmation, convert between Long values and binary
' strings, and extract one zip entry.
Imports System.Text
Imports System.IO
Imports System.Runtime.InteropServices
Imports OpenNETCF.Win32


Module mGeneral

    Public Handango As Boolean
    ''' <summary>
    ''' Action code that fstrOEM passes to SystemParametersInfo to request the OEM information text.
    ''' </summary>
    Const SPI_GETOEMINFO As Int32 = 258
    Const SPI_GETPLATFORMTYPE As Int32 = 257

    ''' <summary>
    ''' Set by fstrOEM to the trimmed OEM text.
    ''' </summary>
    Public strOEM As String
    Public vCompleto As Boolean = True

    ''' <summary>
    ''' Filled by OSType as major.minor.build and stays empty until OSType runs.
    ''' </summary>
    Public OSVersion As String = ""

    ''' <summary>
    ''' Set by CheckLang to ENG, SPA, GER or FRN, and left unchanged when no language marker
    ''' matches.
    ''' </summary>
    Public Idioma As String


    Public RegChd As Boolean = False

    ''' <summary>
    ''' Returns total physical RAM in megabytes plus the total size of the volume reported for an
    ''' empty path, each rounded to two decimals. For example, 64 MB of RAM and a 32 MB volume give
    ''' 96.
    ''' </summary>
    Public Function TotalMemory() As Double
        Dim iRet As Integer
        Dim lpFreeBytesAvailableToCaller As ULong
        Dim lpTotalNumberOfBytes As ULong
        Dim lpTotalNumberOfFreeBytes As ULong

        iRet = GetDiskFreeSpaceEx("", lpFreeBytesAvailableToCaller, lpTotalNumberOfBytes, lpTotalNumberOfFreeBytes)
        Dim Discotot As Double
        ' Converts bytes to megabytes: 33554432 / 1048576 = 32.00.
        Discotot = Math.Round(CDec(lpTotalNumberOfBytes) / (1024 * 1024), 2)

        Dim memory As New MEMORYSTATUS
        GlobalMemoryStatus(memory)

        Dim RamTot As Double
        Dim MemDisp As Double
        Dim MemTot As Double

        RamTot = Math.Round(CDec(memory.dwAvailPhys) / (1024 * 1024), 2)
        ' dwTotalPhys is a UInt32, so this figure cannot exceed about 4096 MB.
        MemTot = Math.Round(CDec(memory.dwTotalPhys) / (1024 * 1024), 2)

        MemDisp = MemTot + Discotot

        Return MemDisp

    End Function
    ''' <summary>
    ''' Fills a 128-space string as the output buffer for SystemParametersInfo, then stores the
    ''' trimmed text in strOEM and returns it. The call's return value is not examined, so a buffer
    ''' left untouched comes back as an empty string after trimming.
    ''' </summary>
    Public Function fstrOEM() As Object

        Dim retVal As Integer
        Dim fVar1 As String

        fVar1 = Space(128)

        retVal = SystemParametersInfo(SPI_GETOEMINFO, fVar1.Length(), fVar1, 0)

        strOEM = fVar1.Trim


        Return fVar1.Trim

    End Function

    ''' <summary>
    ''' Packs an IO control code: device type from bit 16 up, access in bits 14-15, function from
    ''' bit 2 and method in bits 0-1. No field is masked, so an oversized value spills into its
    ''' neighbour. For example, device 257, function 15, method 0 and access 0 give 257*65536 + 15*4
    ''' = 16842812.
    ''' </summary>
    Public Function CTL_CODE(ByVal DeviceType As Integer, ByVal Func As Integer, ByVal Method As Integer, ByVal Access As Integer) As Integer
        Dim iOctl As Integer
        iOctl = (DeviceType << 16) Or (Access << 14) Or (Func << 2) Or Method
        Return iOctl
    End Function
    ''' <summary>
    ''' Sends the control code built from the HAL constants to KernelIoControl with no buffers and
    ''' returns the call's result. There is no prompt here; SoftReset is the entry point that asks
    ''' first.
    ''' </summary>
    Public Function ResetPocketPC() As Integer

        ' coredll.dll exports IoControl() 
        ' We will control device, e.g.haldrv.dll
        ' To get the ControlCode, we use CTL_CODE() 
        Dim Code As Integer
        ' coredll.dll declare IoControl()
        Dim BytesReturn As Integer = Nothing
        ' haldrv.dll control code
        Dim IoControlCode As Integer
        '#define IOCTL_HAL_REBOOT CTL_CODE(FILE_DEVICE_HAL, 15, METHOD_BUFFERED, FILE_ANY_ACCESS)
        IoControlCode = CTL_CODE(mGeneral.FILE_DEVICE_HAL, 15, mGeneral.METHOD_BUFFERED, mGeneral.FILE_ANY_ACCESS)

        Code = KernelIoControl(IoControlCode, IntPtr.Zero, 0, IntPtr.Zero, 0, BytesReturn)
        Return Code
    End Function
    ''' <summary>
    ''' Asks Yes/No with No as the default button and calls ResetPocketPC only on Yes. No explicit
    ''' value is returned.
    ''' </summary>
    Public Function SoftReset() As Integer
        Dim Mensaje As String = ""
        Mensaje = "A Soft Reset will close all opened programs and restart your Pocket PC. Are you sure you want to Soft Reset?"
        Dim Resp As DialogResult
        Resp = MessageBox.Show(Mensaje, "Stop!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Resp = DialogResult.Yes Then
            ResetPocketPC()
        End If
    End Function
    ''' <summary>
    ''' BitConverter joins the bytes with dashes, so {&amp;H1F, &amp;HA0} gives "1F-A0"; removing
    ''' the dashes yields "1FA0".
    ''' </summary>
    Public Function ToHexString(ByVal bytes As Byte()) As String
        Dim hexString As String = BitConverter.ToString(bytes)
        hexString = hexString.Replace("-", String.Empty)
        Return hexString
    End Function

    ''' <summary>
    ''' Reads the binary Owner value from ControlPanel\Owner in the current-user hive and decodes
    ''' its first 72 bytes as UTF-16. It strips trailing backslashes and spaces and returns the
    ''' name. If the key has no values or cannot be read, or the four-digit prefix computed from the
    ''' name is zero, it shows the error text and requests application exit.
    ''' </summary>
    Public Function GetOwner() As String
        Dim strerror As String = "Please write your name at Start/Settings/Owner Information and run Tweaks2k2 again."
        Dim Userdata As String
        Dim user As String
        Dim asc_val As Integer
        Dim var As String
        Dim valret As String
        Dim keyGMsg As Byte()
        Dim brGMsg As Boolean
        Dim os2 As RegistryKey
        ' A missing key leaves os2 Nothing; the ValueCount access then throws into the Catch,
        ' which clears brGMsg.
        os2 = Registry.CurrentUser.OpenSubKey("ControlPanel\Owner", True)
        brGMsg = True
        Try
            Dim cont As Integer
            cont = os2.ValueCount
            If cont > 0 Then
                brGMsg = True
            Else
                brGMsg = False
            End If
        Catch ex As Exception
            brGMsg = False
        End Try
        If brGMsg Then
            keyGMsg = os2.GetValue("Owner")
        Else
            MessageBox.Show(strerror, "Error Message!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            System.Windows.Forms.Application.Exit()
        End If
        os2.Close()
        ' 72 bytes are 36 UTF-16 characters, so the stored value must hold at least that many
        ' bytes.
        Userdata = System.Text.Encoding.Unicode.GetString(keyGMsg, 0, 72)
        ' Chr(92) is the backslash character.
        user = Userdata.TrimEnd(New Char() {Chr(92)})
        user = Trim(user)
        Dim i As Integer
        ' Concatenates the decimal character codes of the first six characters. For example,
        ' "Bobby1" gives 66, 111, 98, 98, 121 and 49, so the result is "66111989812149".
        For i = 1 To 6
            var = Mid(user, i, 1)
            asc_val = Asc(var)
            valret = Trim(valret & Trim(asc_val))
        Next
        Dim res As Integer
        ' Adds 1000 to the first four digits, so "6611..." gives 7611. A result of 1000 means the
        ' prefix was zero.
        res = Int(Mid(valret, 1, 4)) + 1000
        If res = 1000 Then
            MessageBox.Show(strerror, "Error Message!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            System.Windows.Forms.Application.Exit()
        End If
        Return user
    End Function
    ''' <summary>
    ''' Builds a 12-character code from the owner name using the same character-code string as
    ''' GetOwner: its first four digits plus 1000, followed by digits 5 to 12. With "Bobby1" the
    ''' string is "66111989812149"; 6611 + 1000 = 7611, followed by "19898121", gives
    ''' "761119898121".
    ''' </summary>
    Public Function CreateSerial() As String
        Dim val, i As Integer
        Dim var, user, valret As String
        Dim valu As Integer
        user = GetOwner()
        If Len(user) > 0 Then

            For i = 1 To 6
                var = Mid(user, i, 1)
                valu = Asc(var)
                valret = Trim(valret & Trim(valu))
            Next
        End If
        ' A prefix of 9000 or more makes a five-digit sum, and the final Mid(..., 1, 12) then
        ' drops the last digit.
        val = Int(Mid(valret, 1, 4)) + 1000
        valret = val.ToString & Mid(valret, 5, 8)
        Return Mid(valret, 1, 12)
    End Function

    ''' <summary>
    ''' Infers the ROM language from the default value of a fixed CLSID key under HKEY_CLASSES_ROOT.
    ''' It runs case-insensitive substring tests in the order shown, and the first match sets Idioma
    ''' and returns its code. No match returns "UNKNOW" and leaves Idioma as it was.
    ''' </summary>
    Public Function CheckLang() As String
        Dim Registro As RegistryKey
        Dim RegDoc As String
        Registro = Registry.ClassesRoot.OpenSubKey("CLSID\{42429690-ae04-11d0-a4f8-00aa00a749b9}")
        RegDoc = Registro.GetValue("Default")
        If InStr(1, RegDoc, "Recognizer", CompareMethod.Text) <> 0 Then
            Idioma = "ENG"
            Return "ENG"
        ElseIf InStr(1, RegDoc, "Trazos", CompareMethod.Text) <> 0 Then
            Idioma = "SPA"
            Return "SPA"
        ElseIf InStr(1, RegDoc, "Reconocedor", CompareMethod.Text) <> 0 Then
            Idioma = "SPA"
            Return "SPA"
        ElseIf InStr(1, RegDoc, "Buchstabenerkenner", CompareMethod.Text) <> 0 Then
            Idioma = "GER"
            Return "GER"
        ElseIf InStr(1, RegDoc, "Zeichenerkennung", CompareMethod.Text) <> 0 Then
            Idioma = "GER"
            Return "GER"
        ElseIf InStr(1, RegDoc, "Reconnaissance", CompareMethod.Text) <> 0 Then
            Idioma = "FRN"
            Return "FRN"
        Else
            Return "UNKNOW"
        End If

    End Function

    ''' <summary>
    ''' Reads the same registry value as CheckLang but tests only for the English marker. If the
    ''' marker is absent, it shows a message and requests exit. It has no declared return type, so
    ''' it returns an Object that is Nothing.
    ''' </summary>
    Public Function isEnglish()
        Dim Regi2 As RegistryKey
        Dim RegD2 As String
        Regi2 = Registry.ClassesRoot.OpenSubKey("CLSID\{42429690-ae04-11d0-a4f8-00aa00a749b9}")
        RegD2 = Regi2.GetValue("Default")
        If InStr(1, RegD2, "Recognizer", CompareMethod.Text) = 0 Then
            MessageBox.Show("This Tool can be used in English ROM only!", "Sorry!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Application.Exit()
            Exit Function
        End If
    End Function

    Public vDriveName As String

    ''' <summary>
    ''' Clears the read-only attribute first, because File.Delete refuses read-only files.
    ''' </summary>
    Public Function DeleteFile(ByVal filename As String)
        'Remove file attributes
        Dim fi As New FileInfo(filename)
        If (fi.Attributes And FileAttributes.ReadOnly) Then
            ' Subtracting the flag clears only that bit here, because the If has just confirmed
            ' the bit is set.
            fi.Attributes = fi.Attributes - FileAttributes.ReadOnly
        End If
        File.Delete(filename)
    End Function
    Public Function DeviceName() As String
        'Return the device name from windowce.
        Dim strName As String
        ' On Windows CE the host name is the device name set in the system settings.
        strName = System.Net.Dns.GetHostName
        Return strName
    End Function

    ''' <summary>
    ''' Returns the BootCount value under HKLM\Comm as text. Convert.ToString turns a missing value
    ''' into an empty string.
    ''' </summary>
    Public Function BootTimes() As String
        Dim os64 As RegistryKey
        os64 = Registry.LocalMachine.OpenSubKey("Comm")
        Dim btime As String
        btime = Convert.ToString(os64.GetValue("BootCount"))
        Return btime
    End Function

    ''' <summary>
    ''' Stores major.minor.build in OSVersion and maps the version to a label. Major 3 with build
    ''' below 11171 gives PPC2000, and any other 3.x gives PPC2002. Major 4 with minor above 20
    ''' gives WM2003SE, and other 4.x gives WM2003. Any other major returns "UnKnown". For example,
    ''' 4.21 maps to WM2003SE and 4.20 to WM2003.
    ''' </summary>
    Public Function OSType() As String
        Dim strOStype As String
        strOStype = "UnKnown"
        Dim osvers(4) As String

        osvers(0) = Trim(System.Environment.OSVersion.Version.Major.ToString)
        osvers(1) = "."
        osvers(2) = Trim(System.Environment.OSVersion.Version.Minor.ToString)
        osvers(3) = "."
        osvers(4) = Trim(System.Environment.OSVersion.Version.Build.ToString)

        OSVersion = osvers(0) & osvers(1) & osvers(2) & osvers(3) & osvers(4)


        If System.Environment.OSVersion.Version.Major = 3 Then
            If System.Environment.OSVersion.Version.Build < 11171 Then
                strOStype = "PPC2000"
                ' Assigning to the function name sets the value returned when the function ends.
                OSType = strOStype
            Else
                strOStype = "PPC2002"
                OSType = strOStype
            End If
        ElseIf System.Environment.OSVersion.Version.Major = 4 Then
            If System.Environment.OSVersion.Version.Minor > 20 Then
                strOStype = "WM2003SE"
                OSType = strOStype
            Else
                strOStype = "WM2003"
                OSType = strOStype
            End If
        Else
            OSType = strOStype
        End If
    End Function

    ''' <summary>
    ''' TrimEnd with no arguments removes trailing white space only.
    ''' </summary>
    Public Function AppPath() As String
        Return OpenNETCF.Windows.Forms.ApplicationEx.StartupPath.TrimEnd
    End Function

    Public Function StartUpPath() As String
        Return OpenNETCF.Environment.GetFolderPath(OpenNETCF.Environment.SpecialFolder.Startup).TrimEnd
    End Function

    'function to convert a long to a binary string

    Function LongToBinary(ByVal long_value As Long, Optional ByVal separate_bytes As Boolean = True) As String
        ' Formats a value as 32 binary digits via its hex form, optionally split into four 8-digit
        ' groups. For example, 10 becomes hex "A", is padded to "0000000A", and yields "00000000
        ' 00000000 00000000 00001010". A hex form longer than eight digits has only its first
        ' eight converted.
        Dim hex_string As String
        Dim bit_num As Integer
        Dim digit_num As Integer
        Dim digit_value As Integer
        Dim bit_value As Integer
        Dim binary_string As String
        Dim result_string As String

        'check to get the hex value of the number
        hex_string = Hex$(long_value)

        'return a 32-bit binary string
        hex_string = hex_string.PadLeft(8, "0")

        'convert each hex digit to 4 bits and add to the result
        'when there are 8 digits, then end
        result_string = ""
        For digit_num = 8 To 1 Step -1
            ' Digits are read right to left and each 4-bit group is prepended, so the output keeps
            ' the hex digit order.
            digit_value = CLng("&H" & Mid$(hex_string, digit_num, 1))
            bit_value = 1
            binary_string = ""
            ' bit_value steps through 1, 2, 4, 8 while bits are prepended, so the 1-bit ends up
            ' rightmost; for example, digit 6 becomes "0110".
            For bit_num = 3 To 0 Step -1
                If (digit_value And bit_value) Then
                    binary_string = "1" & binary_string
                Else
                    binary_string = "0" & binary_string
                End If

                ' double the bit_value
                bit_value = bit_value * 2

 
            Next bit_num
            result_string = binary_string & result_string
        Next digit_num

        'SEPARATE THE BYTES
        If separate_bytes Then
            result_string = Mid(result_string, 1, 8) & " " _
              & Mid(result_string, 9, 8) & " " _
              & Mid(result_string, 17, 8) & " " _
              & Mid(result_string, 25, 8)
        End If
        Return result_string
    End Function

    'FUNCTION TO CONVERT BINARY STRING TO LONG

    Function BinaryToLong(ByVal binary_value As String) As Long
        ' Accepts an optional &B prefix and embedded spaces, left-pads to 32 digits, sums each
        ' 4-digit group into a hex digit and parses the hex result. For example, "&B1010" pads to
        ' 28 zeros followed by "1010"; the last group is 10, giving "0000000A" and the value 10.
        ' Any character other than 1 counts as 0, and only the first 32 characters are read.
        Dim hex_string As String
        Dim bit_num As Integer
        Dim digit_num As Integer
        Dim bit_value As Integer
        Dim total_value As Integer

        binary_value = UCase$(Trim$(binary_value))

        If Left$(binary_value, 2) = "&B" Then
            binary_value = Mid$(binary_value, 3)
        End If
        binary_value = Replace(binary_value, " ", "")
        'pad to 32 bit number
        binary_value = binary_value.PadLeft(32, "0")
        hex_string = ""

        'convert each group of 4 bits to a digit
        For digit_num = 7 To 0 Step -1
            bit_value = 1
            'start with a total of 0
            total_value = 0
            'start with the last bit
            For bit_num = 3 To 0 Step -1
                ' Group digit_num covers characters 4*digit_num+1 to 4*digit_num+4, and bit_num 3
                ' is the rightmost character, weighted 1.
                If Mid$(binary_value, 1 + digit_num * 4 + bit_num, 1) = "1" Then total_value = total_value + bit_value
                'double the bit_value
                bit_value = bit_value * 2
            Next bit_num
            'turn the result to a hex digit
            hex_string = Hex$(total_value) & hex_string
        Next digit_num

        'RETURN RESULT
        BinaryToLong = CLng("&H" & hex_string)
    End Function
    ''' <summary>
    ''' Collects characters from position 2 up to the next backslash, so "\Storage Card\a.txt"
    ''' yields "Storage Card". The first character is skipped without being checked, and the result
    ''' is also stored in vDriveName.
    ''' </summary>
    Public Function GetDriveName(ByVal vlongname As String) As String
        Dim Cont As Integer
        Dim Letra As String
        vlongname = Trim(vlongname)
        vDriveName = ""
        For Cont = 2 To Len(vlongname)
            Letra = Mid(vlongname, Cont, 1)
            ' StrComp returns 0 for a backslash, which is False and ends the loop; any other
            ' character gives -1 or 1, which is True and is appended.
            If StrComp(Letra, "\", CompareMethod.Text) Then
                vDriveName = vDriveName & Letra
            Else
                Exit For
            End If
        Next
        vDriveName = Trim(vDriveName)
        Return vDriveName
    End Function
    ''' <summary>
    ''' Requires three Yes answers, each with No as the default, so any No leaves before anything
    ''' changes. It then sets the clean-reboot flag and sends a fixed control code through
    ''' KernelIoControl.
    ''' </summary>
    Public Sub HardReset()

        Dim Mensaje As String = ""
        Mensaje = "A Hard Reset will return your Pocket PC to the same state that it was from the factory, deleting everything on it. Continue?"
        Dim Resp As DialogResult
        Dim Buffer As Integer
        Dim IoControlCode As Integer


        Resp = MessageBox.Show(Mensaje, "Stop!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Resp = DialogResult.No Then
            Exit Sub
        End If
        Mensaje = "do you want to delete everything in your Pocket PC?"
        Resp = MessageBox.Show(Mensaje, "Stop!", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If Resp = DialogResult.No Then Exit Sub
        Mensaje = "Are you sure?"
        Resp = MessageBox.Show(Mensaje, "Stop!", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button2)
        If Resp = DialogResult.No Then Exit Sub
        IoControlCode = &H101003C


        ' Runs before the KernelIoControl call, which is the final step.
        SetCleanRebootFlag()

        KernelIoControl(IoControlCode, IntPtr.Zero, 0, IntPtr.Zero, 0, Buffer)

    End Sub

    ''' <summary>
    ''' Uses three registry values: fDefault under HKCR\File counts runs, TCom2 lives under
    ''' HKCU\Software\Microsoft, and RFMlocalm under HKLM\SOFTWARE. A count of 0 records 1 and shows
    ''' the trial notice; if TCom2 is nonzero, exit is requested first. Counts 1 and 2 are
    ''' incremented, with a last-run warning when moving to 3. From 3 on, it shows the expiry text
    ''' and returns 16; otherwise it returns 0. The pair fDefault 9 and TCom2 5 returns at once.
    ''' </summary>
    Public Function chequeotrial() As Integer

        Dim os64 As RegistryKey
        Dim Mensaje64 As String
        Mensaje64 = "This program will run 3 times, allowing you to test it. After this you will have to buy it for a continue use."
        os64 = Registry.ClassesRoot.OpenSubKey("File", True)
        Dim AVal1 As UInt32
        ' A missing value converts to 0, which is why 0 means no run has been recorded.
        AVal1 = os64.GetValue("fDefault")

        os64 = Registry.CurrentUser.OpenSubKey("Software\Microsoft", True)
        Dim AVal2 As UInt32
        AVal2 = os64.GetValue("TCom2")
        os64 = Registry.LocalMachine.OpenSubKey("SOFTWARE", True)
        Dim AVal3 As UInt32 = os64.GetValue("RFMlocalm")

        Dim valser As String
        Dim valloc As Long
        Dim valck As Long

        valser = CreateSerial()
        ' With serial "761119898121", 7 - 1 = 6 is joined with "19" and "8" to give 6198, which a
        ' nonzero RFMlocalm must equal.
        valloc = Int(Mid(valser, 1, 1)) - 1
        valloc = (valloc.ToString & Mid(valser, 5, 2) & Mid(valser, 9, 1))
        If AVal3.ToString <> "0" Then
            If AVal3.ToString <> valloc.ToString Then
                MessageBox.Show("The owner information have changed! Please, go to Start/Settings/Owner Information and write your name in the same way it was before.", "Tweaks2K2 .NET", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                System.Windows.Forms.Application.Exit()
            End If
        End If

        If AVal1.ToString = "0" Then
            If AVal2.ToString = "0" Then
                os64 = Registry.CurrentUser.OpenSubKey("Software\Microsoft", True)
                os64.SetValue("TCom2", 0)
            Else
                System.Windows.Forms.Application.Exit()
            End If
            os64 = Registry.ClassesRoot.OpenSubKey("File", True)
            os64.SetValue("fDefault", 1)
            MessageBox.Show(Mensaje64, "Tweaks2K2 .NET", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Exit Function
        Else
            valck = Int(AVal1.ToString) + 1
            If AVal1.ToString = "9" And AVal2.ToString = "5" Then
                Exit Function
            End If

            If Int(valck.ToString) < 4 Then
                If Int(valck.ToString) = 3 Then
                    Mensaje64 = "This program is running this last time. Please undo any undesired hack. If you still want to use this sofware, please buy it. "
                    MessageBox.Show(Mensaje64, "Tweaks2K2 .NET", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
                os64 = Registry.ClassesRoot.OpenSubKey("File", True)
                ' Stores the incremented count, so the next run reads 2 or 3.
                os64.SetValue("fDefault", Convert.ToInt32(valck))
                os64.Close()
            Else
                Mensaje64 = "Your trial period expired. For information about how to buy this product use the menu Option About. To Register your copy use " & _
                      " the Menu Option About and then Registration."

                MessageBox.Show(Mensaje64, "Tweaks2K2 .NET", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

                Return 16


            End If

        End If
    End Function
    ''' <summary>
    ''' Extracts one named entry into the folder under its bare file name, dropping any directory
    ''' part from the entry name. It copies through a fixed buffer and shows the wait cursor while
    ''' it works.
    ''' </summary>
    Public Sub Unzip(ByVal ZipFile As String, ByVal UnzipToFolder As String, ByVal Extract_File As String)

        Dim UnZ As ICSharpCode.SharpZipLib.Zip.ZipFile = New ICSharpCode.SharpZipLib.Zip.ZipFile(File.OpenRead(ZipFile))

        Dim Extract_From As ICSharpCode.SharpZipLib.Zip.ZipEntry = UnZ.GetEntry(Extract_File)

        ' Seeds the loop with the entry size, so an empty entry skips the loop and leaves an empty
        ' file. After each read it holds that read's byte count, and the loop ends when Read
        ' returns 0.
        Dim Filesize As Integer = Extract_From.Size

        Cursor.Current = Cursors.WaitCursor

        Dim strByte As System.IO.Stream = UnZ.GetInputStream(Extract_From)

        Dim FStream_FileContents As FileStream = New FileStream( _
        Path.Combine(UnzipToFolder, Path.GetFileName(Extract_From.Name)), FileMode.Create _
        )
        ' Use Default ASCII encoding
        Dim BWriter_FileContents As BinaryWriter = New BinaryWriter(FStream_FileContents, System.Text.Encoding.ASCII)
        ' A VB upper bound of 2048 makes a 2049-byte buffer. The writer's ASCII encoding plays no
        ' part, because only raw bytes are written.
        Dim Bytedata(2048) As Byte

        While (Filesize > 0)

            Filesize = strByte.Read(Bytedata, 0, Bytedata.Length)

            BWriter_FileContents.Write(Bytedata, 0, Filesize)
        End While

        strByte.Close()
        UnZ.Close()
        BWriter_FileContents.Close()
        FStream_FileContents.Close()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Sequential layout makes the eight 32-bit fields line up with the native structure that
    ''' GlobalMemoryStatus fills by reference.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Structure MEMORYSTATUS
        Public dwLength As UInt32
        Public dwMemoryLoad As UInt32
        Public dwTotalPhys As UInt32
        Public dwAvailPhys As UInt32
        Public dwTotalPageFile As UInt32
        Public dwAvailPageFile As UInt32
        Public dwTotalVirtual As UInt32
        Public dwAvailVirtual As UInt32
    End Structure

    ''' <summary>
    ''' The ByRef ULong parameters receive the native 64-bit byte counts.
    ''' </summary>
    Public Declare Function GetDiskFreeSpaceEx Lib "coredll.dll" Alias "GetDiskFreeSpaceEx" (ByVal directory As String, ByRef lpFreeBytesAvailableToCaller As ULong, ByRef lpTotalNumberOfBytes As ULong, ByRef lpTotalNumberOfFreeBytes As ULong) As Integer
    Public Declare Sub GlobalMemoryStatus Lib "coredll.dll" Alias "GlobalMemoryStatus" (ByRef ms As MEMORYSTATUS)


    Public Declare Function GetSystemMemoryDivision Lib "CoreDll.dll" (ByRef lpdwStorePages As UInt32, ByRef lpdwRamPages As UInt32, ByRef lpdwPageSize As UInt32) As Integer
    ''' <summary>
    ''' The String is passed as the character buffer that fstrOEM sizes and reads back.
    ''' </summary>
    Public Declare Function SystemParametersInfo Lib "coredll.dll" (ByVal uiAction As Integer, ByVal uiParam As Integer, ByVal pvParam As String, ByVal fWinIni As Integer) As Integer

    Public Declare Function KernelIoControl Lib "Coredll.dll" ( _
        ByVal dwIoControlCode As Integer, _
        ByVal lpInBuf As IntPtr, _
        ByVal nInBufSize As Integer, _
        ByVal lpOutBuf As IntPtr, _
        ByVal nOutBufSize As Integer, _
        ByRef lpBytesReturned As Integer) As Integer
    ''' <summary>
    ''' dwState takes an Or of the SHFS_ flags below; for example, SHFS_HIDETASKBAR Or
    ''' SHFS_HIDESIPBUTTON gives &amp;HA.
    ''' </summary>
    Public Declare Function SHFullScreen Lib "aygshell.dll" _
        (ByVal hwndRequester As IntPtr, ByVal dwState As Integer) As Integer

    ''' <summary>
    ''' Operands that ResetPocketPC passes to CTL_CODE.
    ''' </summary>
    Public Const FILE_DEVICE_HAL As Integer = 257
    Public Const METHOD_BUFFERED As Integer = 0
    Public Const FILE_ANY_ACCESS As Integer = 0
    Public Const SHFS_SHOWTASKBAR As Integer = &H1
    Public Const SHFS_HIDETASKBAR As Integer = &H2
    Public Const SHFS_SHOWSIPBUTTON As Integer = &H4
    Public Const SHFS_HIDESIPBUTTON As Integer = &H8
    Public Const SHFS_SHOWSTARTICON As Integer = &H10
    Public Const SHFS_HIDESTARTICON As Integer = &H20

    Private hexDigits() As Char = _
            New Char() {"0"c, "1"c, "2"c, "3"c, "4"c, "5"c, "6"c, "7"c, "8"c, _
                        "9"c, "A"c, "B"c, "C"c, "D"c, "E"c, "F"c}


    Public Declare Function GetCapture Lib "coredll.dll" () As IntPtr
    ''' <summary>
    ''' Called by HardReset just before its KernelIoControl call.
    ''' </summary>
    Public Declare Sub SetCleanRebootFlag Lib "coredll.dll" ()

End Module
