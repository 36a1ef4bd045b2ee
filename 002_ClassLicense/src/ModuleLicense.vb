Imports System.Management
Imports lngIntrfc.LanguageLib.LanguageManager
Imports System.Security.cryptography
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.CodeDom.Compiler
Imports System.Reflection
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Holds the license state shared by the functions below. LicenseInfo, the product fields and the
''' error fields are module-level, so any caller reads and writes the same copy.
''' </summary>
Public Module ModuleLicense

    ''' <summary>
    ''' 10 * 60 * 1000 evaluates to 600000. RECHECK_TIME below is 60 times this value, 36000000.
    ''' </summary>
    Public Const DEMO_TIME As UInt32 = 10 * 60 * 1000
    Public Const RECHECK_TIME As UInt32 = 10 * 60 * 60 * 1000
    Public Const DEMO_LICENSE As Long = 9176084246753902488
    Public Const DEMO_LICID As UInt16 = 65432
    Public Const PASSKEY_VALID_LENGTH As Short = 20
    ''' <summary>
    ''' RevokeLicenseClient puts this prefix in front of the stored license text. It then
    ''' Base32-encodes the result and writes it back to the license file.
    ''' </summary>
    Public Const REVOKED_LICENSE_STRING As String = "REVOKED-"

#Region " ***** STRUCT ***** "

    ' Contains data for a license request/validation
    Public Structure stLicData
        ''' <summary>
        ''' SetLastRunValue writes this ID zero-padded to ten digits at the start of the checks
        ''' file. GetLastOnlineCheckValue only accepts the stored date when those ten digits equal
        ''' this ID.
        ''' </summary>
        Public ID As UInt16             ' It coincides with database code
        Public SW As UInt16             ' Customer Code
        Public Scales As UInt16         ' Licensed number of Company Scales
        Public CFCode As UInt32         ' Customer's FiscalCode
        ''' <summary>
        ''' ActivationDate and ExpireDate are packed as decimal yyyymmdd by GetIntFromDate and
        ''' unpacked by GetDateFromInt. In both directions 0 stands for Date.MinValue.
        ''' </summary>
        Public ActivationDate As UInt32 ' 4 bytes for a license activation date (yyyymmdd)
        Public ExpireDate As UInt32     ' 4 bytes for a license expiration date (yyyymmdd)
        ''' <summary>
        ''' This is packed by GetInt32FromIP with the first octet in the highest byte. GetSystemDate
        ''' unpacks it with GetIPFromInt32, and when it is 0 it asks the current domain for its
        ''' first controller instead.
        ''' </summary>
        Public DC As UInt32             ' Domain controller IP address
        Public OfflineDays As Byte      ' Number of days the license run without internet connection
        ''' <summary>
        ''' Each bit corresponds to one eModules flag, so up to 16 modules fit in the UInt16.
        ''' </summary>
        Public Modules As UInt16        ' Set bits position represents enabled modules
        ''' <summary>
        ''' Holds an eModes value, which is the byte code of a single character.
        ''' </summary>
        Public Mode As Byte             ' PRO/BASE mode
        Public KeyCode As UInt16        ' 2 bytes represent activation code
    End Structure

#End Region

    ''' <summary>
    ''' Module-wide copy of the current license. GetSystemDate, SetLastRunValue and
    ''' GetLastOnlineCheckValue read its DC and ID fields.
    ''' </summary>
    Public LicenseInfo As stLicData

    ''' <summary>
    ''' The license file sits in the executable's own folder. SetLicenseValue and
    ''' GetLicenseFileValue both rebuild this path on every access.
    ''' </summary>
    Private ReadOnly Property LicenseFilePath As String
        Get
            Dim activeFolder As String = Path.GetDirectoryName(Application.ExecutablePath)
            Return Path.Combine(activeFolder, "License.lic")
        End Get
    End Property

    ''' <summary>
    ''' The checks file also lives beside the executable. SetLastRunValue writes it and
    ''' GetLastOnlineCheckValue reads it.
    ''' </summary>
    Private ReadOnly Property ChecksFilePath As String
        Get
            Dim activeFolder As String = Path.GetDirectoryName(Application.ExecutablePath)
            Return Path.Combine(activeFolder, "Checks.lic")
        End Get
    End Property

    ''' <summary>
    ''' Returns the WMI VolumeSerialNumber of a drive given as one uppercase letter, or Nothing when
    ''' the letter is rejected or the property is not found.
    ''' </summary>
    Public Function GetVolumeSerial(DriveLetter As String) As String
        Dim sVolSerial As String = Nothing
        Dim LetterString As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
        Dim disk As System.Management.ManagementObject
        ' IndexOf is case-sensitive, so a lowercase letter is rejected here. An empty string
        ' passes this test because IndexOf("") is 0, and a multi-letter substring such as "AB"
        ' also passes. Both then fail the one-character check below, so Nothing is returned.
        If LetterString.IndexOf(DriveLetter) = -1 Then
            Return Nothing
        Else
            If DriveLetter.Length = 1 Then
                ' The letter becomes a WMI object path such as Win32_LogicalDisk.DeviceID="C:".
                disk = New ManagementObject("Win32_LogicalDisk.DeviceID=""" + DriveLetter + ":""")
                For Each p As PropertyData In disk.Properties
                    If p.Name = "VolumeSerialNumber" Then
                        sVolSerial = p.Value.ToString()
                        Exit For
                    End If
                Next
                disk.Dispose()
                disk = Nothing
            End If
        End If
        Return sVolSerial
    End Function

    ''' <summary>
    ''' Joins every MAC from GetMACAddresses with no separator between them, so the result keeps the
    ''' colons that WMI puts inside each address.
    ''' </summary>
    Public Function GetMACAddress() As String
        Dim macaddrs As String = ""
        Dim macs As List(Of String) = GetMACAddresses()
        For Each s As String In macs
            macaddrs &= s
        Next
        Debug.Assert(macaddrs.Length <> 0, "No MAC Address found, used 00:00:00:00:00:00")
        ' The fallback is twelve zeros, the same length as a MAC once its colons are removed. This
        ' lets GetMask and GetMacsArray treat it like a real address.
        If macaddrs.Length = 0 Then macaddrs = New String("0"c, 12)
        Return macaddrs
    End Function

    ''' <summary>
    ''' Makes two WMI passes and links them through the adapter Index. The first pass picks
    ''' configurations that have DHCP or IP enabled and a MAC. The second pass keeps only the
    ''' physical adapters among them.
    ''' </summary>
    Public Function GetMACAddresses() As List(Of String)
        Dim macAddress As List(Of String) = New List(Of String)()

        Dim mc As New ManagementClass("Win32_NetworkAdapterConfiguration")
        Dim mo As ManagementObject
        Dim moc As ManagementObjectCollection = mc.GetInstances()
        Dim MoIndexList As List(Of Integer) = New List(Of Integer)()
        For Each mo In moc
            ' An adapter qualifies if either flag is true. The index is stored because
            ' Win32_NetworkAdapterConfiguration has no PNPDeviceID to filter on.
            If mo("DHCPEnabled") = True Or mo("IPEnabled") = True Then
                If mo("MacAddress") IsNot Nothing Then
                    MoIndexList.Add(CInt(mo("Index")))
                End If
            End If
        Next
        ' Win32_NetworkAdapter shares the Index key with the configuration class and also exposes
        ' PNPDeviceID.
        mc = New ManagementClass("Win32_NetworkAdapter")
        moc = mc.GetInstances()
        For Each mo In moc
            If mo("Index") IsNot Nothing Then
                If MoIndexList.Contains(CInt(mo("Index"))) Then
                    If Not mo("PNPDeviceID") Is Nothing Then
                        ' Adapters whose PNP ID starts with BTH, USB or ROOT are skipped. The
                        ' comparison is case-insensitive because the ID is uppercased first.
                        If Not mo("PNPDeviceID").ToString.ToUpper.StartsWith("BTH") And Not mo("PNPDeviceID").ToString.ToUpper.StartsWith("USB") And Not mo("PNPDeviceID").ToString.ToUpper.StartsWith("ROOT") Then
                            macAddress.Add(mo("MACAddress").ToString())
                        End If
                    End If
                End If
            End If
        Next

        MoIndexList.Clear()
        MoIndexList = Nothing
        mo = Nothing
        moc.Dispose()
        moc = Nothing
        mc.Dispose()
        mc = Nothing
        Return macAddress
    End Function

    ''' <summary>
    ''' Returns "DOMAIN\MACHINE" by default, or only the machine name when ExcludeDomain is True.
    ''' For example, domain WORK and machine PC1 give "WORK\PC1" or "PC1".
    ''' </summary>
    Public Function GetPCName(Optional ByVal ExcludeDomain As Boolean = False) As String
        Return String.Format(IIf(ExcludeDomain, "{1}", "{0}\{1}"), Environment.UserDomainName, Environment.MachineName)
    End Function

    ''' <summary>
    ''' Returns False as soon as either native check returns nonzero or the baseboard test succeeds.
    ''' The checks run in that order, and each later check is skipped once one has fired.
    ''' </summary>
    Public Function IsRealmachine() As Boolean
        If IsInsideVPC() <> 0 Then Return False
        If IsInsideVMWare() <> 0 Then Return False
        If IsInsideHypervisor() Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Returns True if any baseboard reports a manufacturer starting with "microsoft", compared
    ''' case-insensitively. Once set, the flag is never reset by later boards.
    ''' </summary>
    Private Function IsInsideHypervisor() As Boolean
        Dim result As Boolean = False

        Dim mc As ManagementClass = New ManagementClass("Win32_BaseBoard")
        Dim mo As ManagementObject
        Dim moc As ManagementObjectCollection = mc.GetInstances
        For Each mo In moc
            Dim val As String = mo.Item("Manufacturer").ToString
            If val.ToLower.StartsWith("microsoft") Then
                result = True
            End If
        Next
        mo = Nothing
        moc.Dispose()
        moc = Nothing
        mc.Dispose()
        mc = Nothing

        Return result
    End Function

#Region "Remote Time Module"

    ''' <summary>
    ''' The fields must stay in this order and stay Integer-sized. Marshal.PtrToStructure copies the
    ''' NetRemoteTOD buffer into them strictly by position.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure stTInfo
        Public itod_elapsedt As Integer
        Public itod_msecs As Integer
        Public itod_hours As Integer
        Public itod_mins As Integer
        Public itod_secs As Integer
        Public itod_hunds As Integer
        Public itod_timezone As Integer
        Public itod_tinterval As Integer
        Public itod_day As Integer
        Public itod_month As Integer
        Public itod_year As Integer
        Public itod_weekday As Integer
    End Structure

    <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Auto)>
    Private Function GetVolumeInformation(
                                        <MarshalAs(UnmanagedType.VBByRefStr)>
                                        ByRef RootPathName As String,
                                        VolumeNameBuffer As StringBuilder,
                                        VolumeNameSize As UInt32,
                                        ByRef VolumeSerialNumber As UInt32,
                                        ByRef MaximumComponentLength As UInt32,
                                        ByRef FileSystemFlags As UInt32,
                                        FileSystemNameBuffer As StringBuilder,
                                        FileSystemNameSize As UInt32) As UInt32
    End Function

    ''' <summary>
    ''' Both VMCheck.dll entry points are treated as returning nonzero when their environment is
    ''' detected. IsRealmachine reads them that way.
    ''' </summary>
    <DllImport("VMCheck.dll", SetLastError:=True, CharSet:=CharSet.Auto, EntryPoint:="IsInsideVPC")>
    Private Function IsInsideVPC() As UInt32
    End Function

    <DllImport("VMCheck.dll", SetLastError:=True, CharSet:=CharSet.Auto, EntryPoint:="IsInsideVMWare")>
    Private Function IsInsideVMWare() As UInt32
    End Function

    <DllImport("netapi32.dll", SetLastError:=True, CharSet:=CharSet.Auto)>
    Private Function NetRemoteTOD(
                                <MarshalAs(UnmanagedType.VBByRefStr)>
                                ByRef UncServerName As String,
                                ByRef BufferPtr As IntPtr) As Integer

    End Function

    <DllImport("netapi32.dll", SetLastError:=True, CharSet:=CharSet.Auto)>
    Private Sub NetApiBufferFree(ByRef bufPtr As IntPtr)

    End Sub

    ''' <summary>
    ''' Prefers the date reported by a remote server, which is the license's DC address or else the
    ''' domain's first controller. If that server gives no answer, it falls back to the local
    ''' Now.Date.
    ''' </summary>
    Public Function GetSystemDate() As Date
        Dim result As Date = Now.Date
        Dim serverIP As String = ""
        Dim serverDate As Date
        If Not (LicenseInfo.DC = 0 OrElse IsNothing(LicenseInfo)) Then
            serverIP = GetIPFromInt32(LicenseInfo.DC)
        Else
            serverIP = GetDCIP()
        End If
        serverDate = GetServerTime(serverIP)
        ' GetServerTime signals failure with Date.MinValue, so only a real answer replaces the
        ' local date.
        If serverDate <> Date.MinValue Then result = serverDate
        Return result
    End Function

    ' Returns the date of the given server. No Exception is generated but
    ' a DateTime with its min value (Date.MinValue) is returned in case of error.

    Private Function GetServerTime(ByVal ServerName As String) As Date
        Dim result As Date = Date.MinValue
        If String.IsNullOrEmpty(ServerName) Then Return result
        Try
            Dim TInfo As stTInfo = CType(Nothing, stTInfo)
            Dim retPtr As IntPtr = IntPtr.Zero
            ' NetRemoteTOD returns 0 on success and fills retPtr with a buffer that netapi32
            ' allocates. A positive value is a Win32 error code.
            Dim ret As Integer = NetRemoteTOD(ServerName, retPtr)

            If ret > 0 Then
                Throw New Win32Exception(ret)
            Else
                TInfo = DirectCast(Marshal.PtrToStructure(retPtr, GetType(stTInfo)), stTInfo)
                result = New Date(621355968000000000) ' 1/1/1970
                ' itod_elapsedt counts seconds since 1970 in UTC, and itod_timezone is the
                ' server's offset in minutes west of UTC. Subtracting it gives the server's local
                ' time. For example, 86400 seconds with a timezone of -60 gives 1/2/1970 01:00.
                result = result.AddSeconds(TInfo.itod_elapsedt)
                result = result.AddMinutes(-TInfo.itod_timezone)
            End If

        Catch ex As Exception
            ' Not implemented
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Returns the IP of the first controller listed for the current domain. If the machine is not
    ''' in a domain or the lookup throws, it returns an empty string.
    ''' </summary>
    Public Function GetDCIP() As String
        Dim dcList As System.DirectoryServices.ActiveDirectory.DomainControllerCollection
        Dim result As String = String.Empty
        dcList = Nothing
        Try
            dcList = System.DirectoryServices.ActiveDirectory.Domain.GetCurrentDomain().DomainControllers
            If dcList Is Nothing Then Return result
            If dcList.Count > 0 Then result = dcList(0).IPAddress
        Catch ex As Exception
            ' Not implemented
        Finally
            dcList = Nothing
        End Try
        Return result
    End Function

#End Region

    Public Application_ProductName As String = String.Empty
    Public Application_ProductVersion As String = String.Empty
    Public Application_ProductCode As UInt16 = 0

    Public LastErrorCode As UInt32 = 0
    Public LastErrorData As String = String.Empty
    Public InstancesLimitReached As Boolean = False
    Public OtherInstancesScales As List(Of Common.stFoundScale) = New List(Of Common.stFoundScale)

    ''' <summary>
    ''' Reads the first four digits as the year, the next two as the month and the next two as the
    ''' day. A number with fewer than eight digits, or one that forms an impossible date, throws
    ''' inside the Try and yields Date.MinValue.
    ''' </summary>
    Public Function GetDateFromInt(ByVal num As Int32) As Date
        Dim result As Date = Date.MinValue

        If num = 0 Then Return result

        Try
            Dim strtmp As String = num.ToString
            result = New Date(CInt(strtmp.Substring(0, 4)),
                              CInt(strtmp.Substring(4, 2)),
                              CInt(strtmp.Substring(6, 2)))
        Catch
            ' Not implemented
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Builds the machine fingerprint "{Real}{DHCP}-{MAC}-{HDSN}{PCName}". _DHCP is expected as
    ''' dotted text and is stored as its packed number. GetDataFromMask splits this layout back
    ''' apart.
    ''' </summary>
    Public Function GetMask(ByVal _Real As Integer, _DHCP As String, _MAC As String, _HDSN As String, _NomePC As String) As String
        Dim _dati As String = "{0}{1}-{2}-{3}{4}"
        ' A real machine, where _Real = 1, always stores 0 in the DHCP field whatever was passed.
        If _Real = 1 Then
            _DHCP = 0
        Else
            _DHCP = GetInt32FromIP(_DHCP)
        End If
        ' For example, Real 1, MAC "00:11:22:AA:BB:CC", serial "1A2B3C4D" and name "DOM\PC" give
        ' "10-001122AABBCC-1A2B3C4DDOM\PC".
        _dati = String.Format(_dati, _Real, _DHCP, _MAC.Replace(":", ""), _HDSN, _NomePC)
        Return _dati
    End Function

    ''' <summary>
    ''' Builds the mask for the whole machine when MacAddress is Nothing, which uses all MACs
    ''' joined. Otherwise it builds the mask for the one MAC given.
    ''' </summary>
    Public Function GetMask(MacAddress As String, UseDHCP As Boolean) As String
        Dim int4IP As UInt32 = 0
        If UseDHCP Then
            int4IP = GetInt32FromIP(GetDCIP)
        End If
        If MacAddress Is Nothing Then
            ' CInt(True) is -1 in VB, so Math.Abs turns IsRealmachine into 1 for real and 0 for
            ' virtual. Indexing the system folder path with (0) takes its drive letter as a Char.
            Return GetMask(Math.Abs(CInt(IsRealmachine)), int4IP, GetMACAddress.Replace(":", ""), GetVolumeSerial(Environment.GetFolderPath(Environment.SpecialFolder.System)(0)), GetPCName)
        Else
            Return GetMask(Math.Abs(CInt(IsRealmachine)), int4IP, MacAddress.Replace(":", ""), GetVolumeSerial(Environment.GetFolderPath(Environment.SpecialFolder.System)(0)), GetPCName)
        End If
    End Function

    ''' <summary>
    ''' Produces a mask with an empty MAC field, a DHCP field of 0 and the machine name without its
    ''' domain, for example "10--1A2B3C4DPC1".
    ''' </summary>
    Public Function GetManualMask() As String
        Return GetMask(Math.Abs(CInt(IsRealmachine)), 0, "", GetVolumeSerial(Environment.GetFolderPath(Environment.SpecialFolder.System)(0)), GetPCName(True))
    End Function

    ''' <summary>
    ''' The first mask always covers all MACs together. Only when there are two or more adapters is
    ''' one extra mask added per MAC, so one adapter yields a single mask.
    ''' </summary>
    Public Function GetMasks() As List(Of String)
        Dim Masks As List(Of String) = New List(Of String)
        Masks.Add(GetMask(Nothing, False))
        Dim MacList As List(Of String) = GetMACAddresses()
        If MacList.Count > 1 Then
            For Each m As String In MacList
                Masks.Add(GetMask(m, False))
            Next
        End If
        Return Masks
    End Function

    ''' <summary>
    ''' Reverses GetMask into five fields: Real flag, DHCP number, MAC text, disk serial and PC
    ''' name. Any parse failure, such as a missing "-" or fewer than eight characters left, resets
    ''' all five fields to Nothing.
    ''' </summary>
    Public Function GetDataFromMask(_mask As String) As String()
        Dim masklist As String() = New String(4) {}
        Try
            masklist(0) = _mask.Chars(0)
            _mask = _mask.Remove(0, 1)
            masklist(1) = _mask.Substring(0, _mask.IndexOf("-"))
            _mask = _mask.Remove(0, masklist(1).Length + 1)
            masklist(2) = _mask.Substring(0, _mask.IndexOf("-"))
            _mask = _mask.Remove(0, masklist(2).Length + 1)
            ' This assumes the volume serial is exactly eight characters. Whatever follows those
            ' eight characters is taken as the PC name.
            masklist(3) = _mask.Substring(0, 8)
            _mask = _mask.Remove(0, 8)
            masklist(4) = _mask
        Catch ex As Exception
            ' not implemented
            masklist = New String(4) {}
        End Try
        Return masklist
    End Function

    ''' <summary>
    ''' Copies the structure into newly allocated unmanaged memory. The caller owns dest_ptr and
    ''' must release it with Marshal.FreeHGlobal.
    ''' </summary>
    Public Sub GetStructPtr(ByRef st As stLicData, ByRef dest_ptr As IntPtr)
        dest_ptr = Marshal.AllocHGlobal(Marshal.SizeOf(st))
        Marshal.StructureToPtr(st, dest_ptr, False)
    End Sub

    ''' <summary>
    ''' Reads a stLicData back from unmanaged memory. The pointer must reference at least
    ''' Marshal.SizeOf(stLicData) bytes laid out as GetStructPtr writes them.
    ''' </summary>
    Public Sub GetStructFromPtr(ByRef ptr As IntPtr, ByRef obj As stLicData)
        obj = DirectCast(Marshal.PtrToStructure(ptr, GetType(stLicData)), stLicData)
    End Sub

    ''' <summary>
    ''' Pins _obj and returns its address. Free is never called on the handle, so the object stays
    ''' pinned and the address stays valid after this returns.
    ''' </summary>
    Public Function GetObjPtr(_obj As Object) As IntPtr
        Dim h As GCHandle = GCHandle.Alloc(_obj, GCHandleType.Pinned)
        Dim result As IntPtr = h.AddrOfPinnedObject()
        h = Nothing
        Return result
    End Function

    ''' <summary>
    ''' Copies len bytes from ptr one at a time. A len of 0 gives an empty array.
    ''' </summary>
    Public Function GetPtrBytes(ByRef ptr As IntPtr, len As Int32) As Byte()
        Dim Buffer As Byte() = New Byte(len - 1) {}
        For i = 0 To len - 1
            Buffer(i) = Marshal.ReadByte(ptr, i)
        Next
        Return Buffer
    End Function

    ''' <summary>
    ''' Returns the last stored online-check date. The registry is tried first and the checks file
    ''' second, and Nothing (Date.MinValue) is returned when neither yields a valid date.
    ''' </summary>
    Public Function GetLastOnlineCheckValue() As Date
        Dim fileDate As Date = Nothing
        Dim result As Date = Nothing
        Dim rk As RegistryKey = Registry.LocalMachine
        rk = rk.OpenSubKey(String.Format("Software"), RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
        If rk IsNot Nothing Then
            rk = rk.OpenSubKey(String.Format("Jalnotro"), RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
            If rk IsNot Nothing Then
                rk = rk.OpenSubKey(String.Format("Licensing"), RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
                If rk IsNot Nothing Then
                    rk = rk.OpenSubKey(String.Format("VMChecks"), RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
                    If rk IsNot Nothing Then
                        ' The value is named after the uppercased product name, the same naming
                        ' that SetLicenseValue uses for the license key.
                        Dim regBuffer As Byte() = DirectCast(rk.GetValue(Application_ProductName.ToUpper, Nothing), Byte())
                        If regBuffer IsNot Nothing Then
                            Try
                                ' The stored bytes are UTF-8 text of Base64, which wraps UTF-8
                                ' text of a date. Once the registry value exists, the checks file
                                ' is never consulted, even if decoding fails.
                                Dim regStr As String = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(System.Text.Encoding.UTF8.GetString(regBuffer)))
                                result = System.Convert.ToDateTime(regStr)
                            Catch
                                Debug.Assert(False, "GetLastOnlineCheckValue::reg_mode Exception caughted")
                                result = Nothing
                            End Try
                            rk.Close()
                            Return result
                        End If
                    End If
                End If
            End If
        End If

        ' The file path mirrors SetLastRunValue's output: Base64 of "{ID padded to 10}_{date}".
        Dim ffi_Checks As FileInfo = New FileInfo(ChecksFilePath)
        Debug.Assert(ffi_Checks.Exists, "GetLastOnlineCheckValue::file_mode ChecksFilePath not found")
        If ffi_Checks.Exists Then
            Try
                Dim str As String = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(System.Text.Encoding.UTF8.GetString(File.ReadAllBytes(ChecksFilePath))))
                ' The ten-digit ID text is converted implicitly to Integer. The date starts at
                ' index 11, just past the "_" separator.
                Dim code As Integer = str.Substring(0, 10)
                If code.Equals(LicenseInfo.ID) Then
                    fileDate = System.Convert.ToDateTime(str.Substring(11))
                End If
                Dim lastcheckdate As Date = ffi_Checks.LastWriteTime
                ' A date is accepted only if the file's LastWriteTime still falls on 1/1/1900, the
                ' stamp SetLastRunValue applies. Any later write changes the timestamp and
                ' discards the date.
                If Math.Abs(DateDiff(DateInterval.Day, #1/1/1900#, lastcheckdate.Date)) = 0 Then
                    result = fileDate
                End If
            Catch
                Debug.Assert(False, "GetLastOnlineCheckValue::file_mode Exception caughted")
                result = Nothing
            End Try
        End If
        ffi_Checks = Nothing
        Return result
    End Function

    ''' <summary>
    ''' Replaces the license file next to the executable with _code and marks it read-only.
    ''' </summary>
    Public Sub SetLicenseValue(_code As String)
        ' The loop retries the delete every millisecond until the file is gone, so the write below
        ' always creates a fresh file.
        While File.Exists(LicenseFilePath)
            Try
                File.Delete(LicenseFilePath)
            Catch ex As Exception
                Debug.Assert(False, "SetLicenseValue failed to delete license file: " & ex.ToString)
            End Try
            Threading.Thread.Sleep(1)
        End While
        Try
            File.WriteAllText(LicenseFilePath, _code)
            File.SetAttributes(LicenseFilePath, File.GetAttributes(LicenseFilePath) Or FileAttributes.ReadOnly)
        Catch ex As Exception
            Debug.Assert(False, "SetLicenseValue failed to write license file:" & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Records value as the last-run date in the checks file, tagged with LicenseInfo.ID.
    ''' GetLastOnlineCheckValue reads it back.
    ''' </summary>
    Public Sub SetLastRunValue(value As System.DateTime)
        Dim fil As FileInfo = Nothing
        fil = New FileInfo(ChecksFilePath)
        If fil.Exists Then
            ' Xor flips the ReadOnly bit, which clears it when it was set by an earlier run so
            ' that the delete below can succeed.
            fil.Attributes = fil.Attributes Xor FileAttributes.ReadOnly
        End If

        While File.Exists(ChecksFilePath)
            Try
                File.Delete(ChecksFilePath)
            Catch ex As Exception
                Debug.Assert(False, "SetLastRunValue failed to delete checks file: " & ex.ToString)
            End Try
            Threading.Thread.Sleep(1)
        End While

        ' For example, ID 42 gives "0000000042_" followed by the "s" sortable timestamp. That text
        ' is then Base64-encoded and stored as UTF-8 bytes.
        Dim Buffer As Byte() = System.Text.Encoding.UTF8.GetBytes(System.Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(String.Format("{0}_{1}", LicenseInfo.ID.ToString.PadLeft(10, "0"c), value.ToString("s")))))
        Try
            File.WriteAllBytes(ChecksFilePath, Buffer)

        Catch ex As Exception
            Debug.Assert(False, "SetLastRunValue failed to write checks file: " & ex.ToString)
        End Try
        Threading.Thread.Sleep(1)
        fil = New FileInfo(ChecksFilePath)
        If fil.Exists Then
            ' The 1/1/1900 timestamp is the marker GetLastOnlineCheckValue requires. It is set
            ' after writing, together with the Hidden and ReadOnly attributes.
            fil.LastWriteTime = #1/1/1900#
            fil.Attributes = fil.Attributes Or FileAttributes.Hidden Or FileAttributes.ReadOnly
        End If
        fil = Nothing
    End Sub

    ''' <summary>
    ''' Takes the license from the registry, or from the license file when the registry text is
    ''' blank. It prefixes REVOKED_LICENSE_STRING and writes the Base32 result to the license file
    ''' only.
    ''' </summary>
    Public Sub RevokeLicenseClient()
        Dim rev = GetLicenseRegisterKeyValue()
        If rev.Trim.Length = 0 Then
            rev = GetLicenseFileValue()
        End If
        ' Writing the revoked form through SetLicenseValue goes through the same
        ' delete-and-rewrite path as a normal license.
        SetLicenseValue(ModuleCrypto.Base32Encode(String.Format("{0}{1}", REVOKED_LICENSE_STRING, rev)))
    End Sub

    ''' <summary>
    ''' Stores the license under HKLM in the Licensing subkey, creating the subkey if needed.
    ''' Writing to HKLM normally requires administrator rights, which CheckLicenseWriteRights tests.
    ''' </summary>
    Public Sub SetLicenseValue(_ProductCode As String, _code As String)
        Dim rk As RegistryKey = Microsoft.Win32.Registry.LocalMachine
        rk = rk.CreateSubKey("SOFTWARE\JALNOTRO\Licensing", RegistryKeyPermissionCheck.ReadWriteSubTree)
        rk.SetValue(_ProductCode.ToUpper, _code, RegistryValueKind.String)
        rk.Close()
    End Sub

    ''' <summary>
    ''' Returns the registry license for the uppercased product name. It returns an empty string
    ''' when an intermediate key is missing or access fails.
    ''' </summary>
    Public Function GetLicenseRegisterKeyValue() As String
        Dim result As String = String.Empty
        Dim rk As RegistryKey = Registry.LocalMachine
        Try
            ' Each OpenSubKey call uses the result of the previous one. A missing key makes the
            ' next call act on Nothing, and the Catch turns that into an empty result.
            rk = rk.OpenSubKey(String.Format("Software"), RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
            rk = rk.OpenSubKey(String.Format("Jalnotro"), RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
            rk = rk.OpenSubKey(String.Format("Licensing"), RegistryKeyPermissionCheck.Default, RegistryRights.QueryValues)
            If rk IsNot Nothing Then
                result = rk.GetValue(Application_ProductName.ToUpper, Nothing)
            End If
        Catch ex As Exception
            result = String.Empty
        End Try
        If rk IsNot Nothing Then
            rk.Close()
        End If
        Return result
    End Function

    Public Function GetLicenseFileValue() As String
        Dim result As String = String.Empty
        If File.Exists(LicenseFilePath) Then
            result = File.ReadAllText(LicenseFilePath)
        Else
            result = String.Empty
            Debug.WriteLine("LicenseFilePath does not exists")
        End If
        Return result
    End Function

    ''' <summary>
    ''' This is the inverse of GetDateFromInt: the month and day are zero-padded so the value always
    ''' has the yyyymmdd layout. Date.MinValue maps to 0.
    ''' </summary>
    Public Function GetIntFromDate(dt As Date) As Int32
        If dt = Date.MinValue Then Return 0
        Dim numdate As String = ""
        numdate = dt.Year.ToString
        numdate &= dt.Month.ToString.PadLeft(2, "0")
        numdate &= dt.Day.ToString.PadLeft(2, "0")
        Return CInt(numdate)
    End Function

    ''' <summary>
    ''' Unpacks a UInt32 with the highest byte first, so a*16777216 + b*65536 + c*256 + d becomes
    ''' "a.b.c.d". A value of 0 returns an empty string.
    ''' </summary>
    Public Function GetIPFromInt32(_ipnum As UInt32) As String
        Dim result As String = String.Empty
        Dim tmp() As String
        If _ipnum = 0 Then Return result
        Try
            tmp = New String(3) {}
            tmp(0) = Fix(_ipnum / (256 ^ 3)) Mod 256
            tmp(1) = Fix(_ipnum / (256 ^ 2)) Mod 256
            tmp(2) = Fix(_ipnum / 256) Mod 256
            tmp(3) = _ipnum Mod 256
            result = String.Format("{0}.{1}.{2}.{3}", tmp)
        Catch
            'ERRORE
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Packs a dotted address into a UInt32 with the first octet in the high byte. Empty text, a
    ''' part count other than four, or a non-numeric part all return 0.
    ''' </summary>
    Public Function GetInt32FromIP(_ipnum As String) As UInt32
        Dim result As UInt32 = 0
        Dim ipq() As String
        If String.IsNullOrEmpty(_ipnum) Then Return result
        ipq = _ipnum.Split(".")
        If Not ipq.Length = 4 Then Return result
        If Not IsNumeric(ipq(0)) Then Return result
        If Not IsNumeric(ipq(1)) Then Return result
        If Not IsNumeric(ipq(2)) Then Return result
        If Not IsNumeric(ipq(3)) Then Return result
        ' Each octet must lie between 0 and 254. Any value outside that range makes the whole
        ' result 0.
        If CInt(ipq(0)) < 0 Or CInt(ipq(0)) > 254 Then Return result
        If CInt(ipq(1)) < 0 Or CInt(ipq(1)) > 254 Then Return result
        If CInt(ipq(2)) < 0 Or CInt(ipq(2)) > 254 Then Return result
        If CInt(ipq(3)) < 0 Or CInt(ipq(3)) > 254 Then Return result
        ' 256 ^ 3 and the other powers are Double, so each term is computed in floating point
        ' before being added into the UInt32.
        result += CInt(ipq(0)) * 256 ^ 3
        result += CInt(ipq(1)) * 256 ^ 2
        result += CInt(ipq(2)) * 256
        result += CInt(ipq(3))
        Return result
    End Function

#Region "Revoke & Activation Error Enum"

    ''' <summary>
    ''' Each code is a single bit, so several errors can be OR-ed into one value and listed by
    ''' GetErrorDescription.
    ''' </summary>
    Public Enum eRevokeErrorCodes As UInt32
        CANNOT_REACH_REMOTE_SERVER = 1
        RESPONSE_NULL = 2
        CANNOT_RESOLVE_HOST = 4
        HOST_IS_NULL = 8
        LICENSEID_NOT_IN_URL = 16
        CFCODE_NOT_IN_URL = 32
        SWCODE_NOT_IN_URL = 64
        MASK_NOT_IN_URL = 128
        WRONG_FORMAT_LICENSEID = 256
        INVALID_LICENSEID = 512
        WRONG_FORMAT_CFCODE = 1024
        INVALID_CFCODE = 2048
        WRONG_FORMAT_SWCODE = 4096
        INVALID_SWCODE = 8192
        INVALID_MASK = 16384
        REVOKE_PROCEDURE_ERROR = 32768
        INVALID_RESPONSE = 65536
    End Enum

    Public Enum eActivationErrorCodes As UInt32
        CANNOT_REACH_REMOTE_SERVER = 1
        RESPONSE_NULL = 2
        CANNOT_RESOLVE_HOST = 4
        HOST_IS_NULL = 8
        RESPONSE_INVALID_TOKEN = 16
        RESPONSE_INVALID_REQUEST_CODE = 32
        ACTIVATION_GENERIC_ERROR = 64
        DATA_TOKEN_NOT_IN_URL = 128
        ''' <summary>
        ''' 352 equals 256 + 64 + 32, so GetErrorDescription lists this name whenever any of those
        ''' three bits is set.
        ''' </summary>
        DATA_TOKEN_NOT_IN_CORRECT_FORMAT = 352
        INVALID_DATA_IN_TOKEN_DATA = 512
        INVALID_DATETIME_IN_TOKEN_DATA = 1024
        INVALID_MAC_IN_TOKEN_DATA = 2048
        INVALID_PCNAME_IN_TOKEN_DATA = 4096
        INVALID_DHCPIP_IN_TOKEN_DATA = 8192
        INVALID_TOKEN_IN_TOKEN_DATA = 16384
        TOKEN_NOT_FOUND = 32768
        TOO_MANY_RETRY_WITH_INVALID_TOKEN_DATA = 65536
        INVALID_PRODUCTNAME_IN_TOKEN_DATA = 131072
        INVALID_PRODUCTVERSION_IN_TOKEN_DATA = 262144
        SESSION_KEY_NOT_IN_URL = 524288
        INVALID_SESSION_KEY_IN_URL = 1048576
        REQUEST_CODE_NOT_IN_URL = 2097152
        EMPTY_REQUEST_CODE_IN_URL = 4194304
        INVALID_REQUEST_CODE_FORMAT = 8388608
        INVALID_MAC_ADDRESSES = 16777216
        INVALID_PC_NAME = 33554432
        INVALID_VIRTUAL_FLAG = 67108864
        INVALID_HD_SN = 134217728
        VALIDATE_TOKEN_PROCEDURE_ERROR = 268435456
        REQUEST_ACTIVATION_PROCEDURE_ERROR = 536870912
        ALREADY_ACTIVATED_TOKEN = 1073741824
    End Enum

#End Region

#Region "Logging Error Enum"
    Public Enum eLogErrorCodes As UInt32
        NONE = 0
        CANNOT_REACH_REMOTE_SERVER = 1
        RESPONSE_NULL = 2
        CANNOT_RESOLVE_HOST = 4
        HOST_IS_NULL = 8
        STATUS_NOT_IN_URL = 16
        LICENSE_ID_NOT_IN_URL = 32
        MASK_ID_NOT_IN_URL = 64
        DATE_ID_NOT_IN_URL = 128
        LICENSE_INVALID_REQUEST_REVOKE = 256
        INVALID_STATUS = 512
        INVALID_LICENSE_ID = 1024
    End Enum
#End Region

#Region "License Type"
    Public Enum eModes As Byte
        ''' <summary>
        ''' PRO is the character code of an apostrophe (39) and BASE is that of "B" (66). Both are
        ''' stored in the Mode byte.
        ''' </summary>
        PRO = AscW("'"c)
        BASE = AscW("B"c)
    End Enum
#End Region

#Region "Application Modes"
    Public Enum eStartModes As Byte
        CLOSE = 0
        REGISTER = 1
        DEMO = 2
    End Enum
#End Region

#Region "Licensing Codes"
    ''' <summary>
    ''' Each member is one bit of stLicData.Modules, so a module is enabled when Modules And its
    ''' value is nonzero.
    ''' </summary>
    Public Enum eModules As UInt16
        MOD_1 = 1
        MOD_2 = 2
        MOD_3 = 4
        MOD_4 = 8
        MOD_5 = 16
        MOD_6 = 32
        MOD_7 = 64
        MOD_8 = 128
        MOD_9 = 256
        MOD_10 = 512
        MOD_11 = 1024
        MOD_12 = 2048
        MOD_13 = 4096
        MOD_14 = 8192
        MOD_15 = 16384
        MOD_16 = 32768
    End Enum
#End Region

    ''' <summary>
    ''' Lists the name of every member of _type that shares at least one bit with _code, one per
    ''' line. A code of 0 gives an empty string.
    ''' </summary>
    Public Function GetErrorDescription(_code As Int32, _type As Type) As String
        Dim em As System.Text.StringBuilder = New Text.StringBuilder
        Dim al = [Enum].GetValues(_type)
        Dim inum As Object = 0
        For Each inum In al
            ' The And result is treated as a Boolean, so any overlapping bit counts. Composite
            ' members such as 352 match partially.
            If CInt(inum) And _code Then
                em.Append(inum.ToString)
                em.Append(vbCrLf)
            End If
        Next
        al = Nothing
        Dim result As String = em.ToString
        em = Nothing
        Return result
    End Function

    ''' <summary>
    ''' Returns the name of the member exactly equal to _code, or the number as text when no member
    ''' matches.
    ''' </summary>
    Public Function GetEnumDescription(_code As Int32, _type As Type) As String
        Dim result As String = _code.ToString
        Dim al = [Enum].GetValues(_type)
        Dim inum As Object = 0
        For Each inum In al
            If CInt(inum) = _code Then
                result = inum.ToString
                Exit For
            End If
        Next
        al = Nothing
        Return result
    End Function

    ''' <summary>
    ''' Returns True when the command line contains /NOADMIN, checked case-insensitively. Otherwise
    ''' it returns whether the current Windows identity is in the Administrators role, and False if
    ''' that check throws.
    ''' </summary>
    Public Function CheckLicenseWriteRights() As Boolean
        Dim result As Boolean = True
        If Not Command.ToUpper.Contains("/NOADMIN") Then
            Try
                Try
                    Dim principal As WindowsPrincipal
                    Dim identity As WindowsIdentity = WindowsIdentity.GetCurrent()
                    principal = New WindowsPrincipal(identity)
                    result = principal.IsInRole(WindowsBuiltInRole.Administrator)
                Catch ex As Exception
                    result = False
                End Try
            Catch exx As Exception
                result = False
            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' Splits a colon-free run of MACs into 12-character pieces. For example, 24 characters give
    ''' two entries.
    ''' </summary>
    Public Function GetMacsArray(_macs As String) As String()
        Dim result(CInt(_macs.Length / 12 - 1)) As String
        For i = 0 To result.Length - 1
            result(i) = _macs.Substring(i * 12, 12)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Decrypts _ClassSrc and compiles it into an in-memory assembly. It then creates _ClassName
    ''' and invokes its public method _FunName with _Parameters, returning Nothing if any step
    ''' fails.
    ''' </summary>
    Public Function ExecuteLicensedFunction(_ClassSrc As String, _Imports As String, _References As String, _ClassName As String, _FunName As String, _Parameters As Object()) As Object
        Dim crslt As CodeDom.Compiler.CompilerResults = Nothing
        Dim result As Object = Nothing
        Dim obj As Object
        Dim cparams As CodeDom.Compiler.CompilerParameters
        Dim cprov As VBCodeProvider = New VBCodeProvider
        cparams = New CodeDom.Compiler.CompilerParameters
        obj = Nothing
        cparams.GenerateExecutable = False
        cparams.GenerateInMemory = True
        cparams.IncludeDebugInformation = False

        Try
            If Not String.IsNullOrEmpty(_Imports) Then
                _Imports &= " "
            End If
            ' The Microsoft.VisualBasic and System.Collections imports are always appended after
            ' any caller-supplied compiler options.
            _Imports &= "/imports:Microsoft.VisualBasic /imports:System.Collections"

            cparams.CompilerOptions &= _Imports

            If Not String.IsNullOrEmpty(_References) Then
                ' References arrive as one string separated by ";". Each part becomes one
                ' referenced assembly.
                Dim _refs() As String = _References.Split({";"c})
                For Each reference As String In _refs
                    cparams.ReferencedAssemblies.Add(reference)
                Next
            End If
            crslt = cprov.CompileAssemblyFromSource(cparams, ModuleCrypto.DecryptLicensedClass(_ClassSrc))
            obj = crslt.CompiledAssembly.CreateInstance(_ClassName)
            ' GetMethod finds only a public method by exact name. A missing class or method throws
            ' here and leaves result as Nothing.
            result = obj.GetType.GetMethod(_FunName).Invoke(obj, _Parameters)

        Catch ex As Exception

        Finally
            obj = Nothing
            cparams = Nothing
            cprov.Dispose()
            cprov = Nothing
            crslt = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds a token from the registration number, the five-digit software code, today's yyyymmdd
    ''' and 15 random characters. The random part means repeated calls give different tokens.
    ''' </summary>
    Public Function GenerateLicenseToken(_NumReg As String, _CodSw As UInt16) As String
        Dim p As String = Now.Year.ToString
        p &= Now.Month.ToString.PadLeft(2, "0"c)
        p &= Now.Day.ToString.PadLeft(2, "0"c)
        ' The CRC32 text is padded on the right with "0" to at least eight characters.
        Return ModuleCrypto.GetCRC32(String.Format("{0}{1}{2}{3}", _NumReg, _CodSw.ToString.PadLeft(5, "0"c), p, ModuleCrypto.RandomString(15))).PadRight(8, "0"c)
    End Function

End Module
