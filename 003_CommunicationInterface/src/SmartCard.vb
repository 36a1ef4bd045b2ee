' Wraps the PC/SC reader API and the card functions in APIs so that the application can read and
' write one memory card in a reader. The shared members hold a single resource-manager context,
' the list of reader names and the buffers filled by InitializeReaders, and every instance relies
' on them. A caller connects by reader name or index; ConnectCardEx then caches the card's
' 256-byte main memory, 4-byte protection memory and 4-byte security memory in instance arrays.
' VerifyPIN must succeed before Write, because WriteMainMemory refuses to write until mVerified is
' set. Write lays five fixed-width text fields into the cached image and then sends the whole
' image back to the card.
Imports System.Runtime.InteropServices
Imports System.Text

Public Class SmartCard
    Public Shared SC_PIN() As Byte = {&H0, &H0, &H0}
    Public Shared SC_FIRST_PIN() As Byte = {&HFF, &HFF, &HFF}
    '
    ' Memory Map
    '
    Public Shared SC_MAGIC_NUMBER_OFFSET As Integer = 31
    ''' <summary>
    ''' Write stores this byte at SC_MAGIC_NUMBER_OFFSET, the byte just before the first record
    ''' field.
    ''' </summary>
    Public Shared SC_MAGIC_NUMBER_WEIGH As Byte = 32
    Public Shared SC_START_OFFSET As Integer = 32
    '
    ' Data structure offset
    '
    Public Shared SC_CUSTOMER_LENGTH As Integer = 32
    Public Shared SC_RECEIVER_LENGTH As Integer = 32
    Public Shared SC_SUPPLIER_LENGTH As Integer = 32
    Public Shared SC_MATERIAL_LENGTH As Integer = 32
    Public Shared SC_CARRIER_LENGTH As Integer = 32
    '
    ' Indexes
    '
    Public Shared SC_CUSTOMER_OFFSET As Integer = SC_START_OFFSET
    ''' <summary>
    ''' Each field starts where the previous one ends: customer at 32, receiver at 64, supplier at
    ''' 96, material at 128 and carrier at 160. The last field ends at byte 191, well inside the
    ''' 256-byte main memory.
    ''' </summary>
    Public Shared SC_RECEIVER_OFFSET As Integer = SC_CUSTOMER_OFFSET + SC_CUSTOMER_LENGTH
    Public Shared SC_SUPPLIER_OFFSET As Integer = SC_RECEIVER_OFFSET + SC_RECEIVER_LENGTH
    Public Shared SC_MATERIAL_OFFSET As Integer = SC_SUPPLIER_OFFSET + SC_SUPPLIER_LENGTH
    Public Shared SC_CARRIER_OFFSET As Integer = SC_MATERIAL_OFFSET + SC_MATERIAL_LENGTH
    ' Common Functions
    Private Shared hContext As Integer = 0
    ''' <summary>
    ''' Only eight names fit. GetReaders writes one slot for each name found, up to eight.
    ''' </summary>
    Public Shared sReaders(7) As String
    ''' <summary>
    ''' GetReaders sets this count. ConnectCard uses it to bound the search of sReaders, so entries
    ''' past it are not used even if they hold stale names.
    ''' </summary>
    Public Shared iNumReaders As Integer
    ''' <summary>
    ''' ucBuf and bufpnt are sized from the length that the first SCardListReaders call reports.
    ''' bufpnt_allocated tells TerminateReaders whether bufpnt and bufctl need freeing.
    ''' </summary>
    Private Shared ucBuf() As Byte
    Private Shared lBufferDimension As Integer
    Private Shared bufpnt As IntPtr
    Private Shared bufpnt_allocated As Boolean

    ''' <summary>
    ''' A 200-byte buffer that CheckConnection passes to SCardStatus for the reader name. It exists
    ''' only after InitializeReaders has succeeded.
    ''' </summary>
    Private Shared bufctl As IntPtr

    ' Properties
    Private mConnected As Boolean
    Private mVerified As Boolean
    Private mHCard As Integer
    Private mActiveProtocol As Integer
    Private mReaderName As String
    Private mSmallBuffer As IntPtr
    ''' <summary>
    ''' The fixed array sizes match the byte counts that the read and write routines pass to
    ''' Marshal.Copy (256, 4 and 4). mProtectedMainMemory holds one flag per protection bit, so 4
    ''' bytes times 8 bits gives 32 entries.
    ''' </summary>
    Private mMainMemory(255) As Byte
    Private mProtectedMainMemory(31) As Boolean
    Private mProtectionMemory(3) As Byte
    Private mSecurityMemory(3) As Byte

    Public ReadOnly Property Connected() As Boolean
        Get
            Return mConnected
        End Get
    End Property

    Public ReadOnly Property ActiveProtocol() As Integer
        Get
            Return mActiveProtocol
        End Get
    End Property

    ''' <summary>
    ''' The getter returns the cached array itself, not a copy, so callers' edits go straight into
    ''' the image that WriteMainMemory sends. An array assigned through the setter must hold at
    ''' least 256 bytes, because the read and write routines copy exactly that many.
    ''' </summary>
    Public Property MainMemory() As Byte()
        Get
            Return mMainMemory
        End Get
        Set(ByVal Value As Byte())
            mMainMemory = Value
        End Set
    End Property

    Public Property ProtectionMemory() As Byte()
        Get
            Return mProtectionMemory
        End Get
        Set(ByVal Value As Byte())
            mProtectionMemory = Value
        End Set
    End Property

    Public Property SecurityMemory() As Byte()
        Get
            Return mSecurityMemory
        End Get
        Set(ByVal Value As Byte())
            mSecurityMemory = Value
        End Set
    End Property

    Public ReadOnly Property Verified() As Boolean
        Get
            Verified = mVerified
        End Get
    End Property

    Public ReadOnly Property ProtectedMainMemory() As Boolean()
        Get
            Return mProtectedMainMemory
        End Get
    End Property

    Public ReadOnly Property HCard() As Integer
        Get
            HCard = mHCard
        End Get
    End Property

    Public Sub New()
        mConnected = False
        mVerified = False
        ' The reader-name and index constructors allocate the same 10-byte block. Dispose frees
        ' it, so Dispose should be called once per instance.
        mSmallBuffer = Marshal.AllocCoTaskMem(10)
    End Sub

    Public Sub New(ByVal ReaderIndex As Integer)
        mSmallBuffer = Marshal.AllocCoTaskMem(10)
        ConnectCard(ReaderIndex)
        mVerified = False
    End Sub

    Public Sub New(ByVal ReaderName As String)
        mSmallBuffer = Marshal.AllocCoTaskMem(10)
        ConnectCard(ReaderName)
        mVerified = False
    End Sub

    Public Sub Dispose()
        Marshal.FreeCoTaskMem(mSmallBuffer)
    End Sub

    ' Common Functions
    Public Shared Function InitializeReaders() As Boolean
        Dim lrv As Integer

        ' A nonzero handle counts as True here. Once a context exists, later calls return at once
        ' and reuse the reader list built the first time.
        If hContext Then
            Return True
        End If

        lrv = APIs.SCardEstablishContext(APIs.SCARD_SCOPE_USER, 0, 0, hContext)
        ' A nonzero result from SCardEstablishContext means failure. The handle is reset to 0 so
        ' that the other methods treat it as "no context".
        If lrv Then
            hContext = 0
            Return False
        End If

        ' This first call passes no buffer and only receives the needed size in lBufferDimension.
        ' The second call below fills a buffer of exactly that size.
        lrv = APIs.SCardListReaders(hContext, IntPtr.Zero, IntPtr.Zero, lBufferDimension)
        If lrv <> APIs.SCARD_S_SUCCESS Then
            TerminateReaders()
            Return False
        End If

        ReDim ucBuf(lBufferDimension - 1)
        bufpnt = Marshal.AllocCoTaskMem(lBufferDimension)
        bufctl = Marshal.AllocCoTaskMem(200)
        bufpnt_allocated = True

        lrv = APIs.SCardListReaders(hContext, IntPtr.Zero, bufpnt, lBufferDimension)
        If lrv = APIs.SCARD_S_SUCCESS Then
            Marshal.Copy(bufpnt, ucBuf, 0, lBufferDimension)
            ' The last index passed is lBufferDimension - 1 because GetReaders loops up to lSize
            ' inclusive.
            GetReaders(sReaders, ucBuf, lBufferDimension - 1)
        Else
            TerminateReaders()
            Return False
        End If

        Return True
    End Function

    ' Common Subs
    Public Shared Sub TerminateReaders()
        Dim lrv As Integer

        ' Returns early when no context exists, so calling this more than once, or before
        ' initialization, does nothing.
        If hContext <= 0 Then
            Exit Sub
        End If

        lrv = APIs.SCardReleaseContext(hContext)
        hContext = 0

        ' The flag is needed because a failed SCardListReaders call reaches this point before the
        ' buffers were ever allocated.
        If bufpnt_allocated Then
            Marshal.FreeCoTaskMem(bufpnt)
            Marshal.FreeCoTaskMem(bufctl)
            bufpnt_allocated = False
        End If
    End Sub

    Public Sub ConnectCard(ByVal ReaderName As String)
        Dim bFound As Boolean
        Dim nCounter As Integer

        mConnected = False
        ' Each connect calls InitializeReaders, which returns immediately after the first success.
        ' When initialization fails, hContext stays 0 and the checks below leave mConnected False.
        InitializeReaders()

        If hContext = 0 Then
            Exit Sub
        End If
        If iNumReaders = 0 Then
            Exit Sub
        End If
        If ReaderName.Length = 0 Then
            Exit Sub
        End If

        bFound = False
        For nCounter = 0 To iNumReaders - 1
            ' Only an exact, case-sensitive match with a listed name is accepted. An unknown name
            ' leaves the instance disconnected and reports no error.
            If ReaderName = sReaders(nCounter) Then
                bFound = True
                Exit For
            End If
        Next

        If bFound Then
            mReaderName = ReaderName
            mConnected = ConnectCardEx()
        End If
    End Sub

    Public Sub ConnectCard(ByVal ReaderIndex As Integer)
        Dim ReaderName As String

        mConnected = False
        InitializeReaders()

        If hContext = 0 Then
            Exit Sub
        End If
        If iNumReaders = 0 Then
            Exit Sub
        End If
        ' An index outside 0 to iNumReaders - 1 quietly leaves mConnected False. For example, with
        ' two readers, index 2 is rejected.
        If (ReaderIndex < 0) OrElse (ReaderIndex >= iNumReaders) Then
            Exit Sub
        End If

        ReaderName = sReaders(ReaderIndex)
        mReaderName = ReaderName
        mConnected = ConnectCardEx()
    End Sub

    Private Function ConnectCardEx() As Boolean
        Dim ucReaderName() As Byte
        Dim sReaderName As String
        Dim enc As System.Text.ASCIIEncoding
        Dim lCardHandle As Integer
        ' This local has the same name as the field, which is why the field is assigned through
        ' Me.mActiveProtocol after the connect call.
        Dim mActiveProtocol As Integer
        Dim cchReaderLen As Long

        sReaderName = mReaderName.Trim
        cchReaderLen = sReaderName.Length
        ReDim ucReaderName(cchReaderLen - 1)
        enc = New System.Text.ASCIIEncoding
        ucReaderName = enc.GetBytes(sReaderName)

        Dim lrv As Integer
        ' Either T0 or T1 is allowed. The protocol the reader actually chose comes back in the
        ' local and is copied into the field below.
        lrv = APIs.SCardConnect(hContext, sReaderName, 2, APIs.SCARD_PROTOCOL_T0 Or APIs.SCARD_PROTOCOL_T1, lCardHandle, mActiveProtocol)
        If lrv <> APIs.SCARD_S_SUCCESS Then
            Return False
        End If

        mHCard = lCardHandle
        Me.mActiveProtocol = mActiveProtocol
        ' A new connection always starts unverified, so the PIN has to be presented again before
        ' any main-memory write.
        mVerified = False

        ' All three memory areas must read back for the connection to count. On any failure the
        ' card is unpowered and disconnected, and False is returned, so a connected instance
        ' always has fresh caches.
        If Not ReadmainMemory() Then
            APIs.SCardDisconnect(mHCard, APIs.SCARD_UNPOWER_CARD)
            Return False
        End If

        If Not ReadProtectionMemory() Then
            APIs.SCardDisconnect(mHCard, APIs.SCARD_UNPOWER_CARD)
            Return False
        End If

        If Not ReadSecurityMemory() Then
            APIs.SCardDisconnect(mHCard, APIs.SCARD_UNPOWER_CARD)
            Return False
        End If

        Return True
    End Function

    Public Sub DisconnectCard()
        ' Does nothing when the card is not connected or the shared context has been released.
        ' Otherwise it unpowers the card and clears both the connection and verification flags.
        If (Not mConnected) OrElse (hContext = 0) Then
            Exit Sub
        End If

        APIs.SCardDisconnect(mHCard, APIs.SCARD_UNPOWER_CARD)
        mConnected = False
        mVerified = False
    End Sub

    Public Function CheckConnection() As Boolean
        Dim lrv As Integer
        Dim sAtrBuffer(31) As Byte
        Dim lAtrBufferLen As Integer
        Dim lReaderLen As Integer
        Dim mActiveProtocol As Integer
        Dim lState As Integer

        lAtrBufferLen = sAtrBuffer.Length
        ' 200 matches the size of the bufctl block that InitializeReaders allocates.
        lReaderLen = 200
        lrv = APIs.SCardStatus(mHCard, bufctl, lReaderLen, lState, mActiveProtocol, sAtrBuffer, lAtrBufferLen)
        If lrv = APIs.SCARD_S_SUCCESS Then
            ' The call must succeed and report one of these two states for the card to count as
            ' present. Any other state, or any error, gives False.
            If ((lState = 3) OrElse (lState = 6)) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ' Common Subs
    Public Shared Sub GetReaders(ByRef ucReaders() As String, ByRef ucBuffer() As Byte, ByVal lSize As Integer)
        Dim sTemp As String
        Dim iCounter As Integer
        Dim iIndex As Integer

        iIndex = 0
        sTemp = ""

        ' The buffer is a list of null-terminated names. Characters build up in sTemp until a zero
        ' byte arrives, and the name is stored only if it is longer than one character and a slot
        ' is free. For "AB\0CD\0\0" this stores "AB" and "CD" and sets iNumReaders to 2. The final
        ' empty string is skipped.
        For iCounter = 0 To lSize
            If (ucBuffer(iCounter) = 0) Then
                If (sTemp IsNot Nothing) AndAlso (sTemp.Length > 1) AndAlso (iIndex < ucReaders.Length) Then
                    ucReaders(iIndex) = sTemp
                    iIndex += 1
                End If
                ' Setting sTemp to Nothing is harmless, because VB's & treats Nothing as an empty
                ' string when the next character is appended.
                sTemp = Nothing
            Else
                sTemp = sTemp & Chr(ucBuffer(iCounter))
            End If
        Next

        iNumReaders = iIndex
    End Sub

    Public Function VerifyPIN(ByVal PIN() As Byte) As Boolean
        Dim lrv As Integer

        ' Any length other than 3 is rejected before reaching the card, and the current mVerified
        ' value is left unchanged.
        If PIN.Length <> 3 Then
            Return False
        End If

        lrv = APIs.SC_SLE4442_Compare_Verification_Data(mHCard, PIN(0), PIN(1), PIN(2))
        ' A result of 0 means the card accepted the data. The stored flag is what WriteMainMemory
        ' checks before writing.
        mVerified = (lrv = 0)

        Return mVerified
    End Function

    ''' <summary>
    ''' The return value is either the Boolean False from the length check or the Boolean result of
    ''' WriteSecurityMemory, boxed as Object.
    ''' </summary>
    Public Function ChangePIN(ByVal newpin() As Byte) As Object
        If newpin.Length <> 3 Then
            Return False
        End If

        ' Only bytes 1 to 3 of the cached security memory change. Byte 0 keeps the value read at
        ' connect time, and WriteSecurityMemory writes only these three bytes.
        mSecurityMemory(1) = newpin(0)
        mSecurityMemory(2) = newpin(1)
        mSecurityMemory(3) = newpin(2)

        Return WriteSecurityMemory()
    End Function

    Public Function ReadmainMemory() As Boolean
        ' Unmanaged data section
        Dim lrv As Integer
        Dim UnmanagedArray As IntPtr
        ' 1024 bytes are allocated for a 256-byte read. Every exit path frees the block.
        UnmanagedArray = Marshal.AllocCoTaskMem(1024)

        ' Read the card
        Dim iNbBytesToRead As Integer
        iNbBytesToRead = 256
        lrv = APIs.SC_SLE4442_Read_Main_Memory(mHCard, UnmanagedArray, 0, iNbBytesToRead)
        ' Any nonzero result counts as failure. The cached mMainMemory is then left as it was.
        If lrv Then
            Marshal.FreeCoTaskMem(UnmanagedArray)
            Return False
        End If

        ' Copy results to the main memory array
        Marshal.Copy(UnmanagedArray, mMainMemory, 0, iNbBytesToRead)

        Dim sDebugString As String
        Dim nCounter As Integer
        sDebugString = ""
        For nCounter = 0 To iNbBytesToRead - 1
            sDebugString = sDebugString + Hex(mMainMemory(nCounter)) + " "
            If (nCounter + 1) Mod 8 = 0 Then
                sDebugString = ""
            End If
        Next

        ' Free allocated unmanaged space
        Marshal.FreeCoTaskMem(UnmanagedArray)

        Return True
    End Function

    Public Function ReadProtectionMemory() As Boolean
        ' Unmanaged Data Section
        Dim lrv As Integer
        Dim UnmanagedArray As IntPtr
        UnmanagedArray = Marshal.AllocCoTaskMem(16)

        ' Read The Card
        Dim iNbOfBytesToRead As Integer
        iNbOfBytesToRead = 4
        lrv = APIs.SC_SLE4442_Read_Protection_Memory(mHCard, UnmanagedArray)
        If lrv Then
            Marshal.FreeCoTaskMem(UnmanagedArray)
            Return False
        End If

        ' Copy from pointer to Managed Array
        Marshal.Copy(UnmanagedArray, mProtectionMemory, 0, iNbOfBytesToRead)

        ' Free Unmanaged data
        Marshal.FreeCoTaskMem(UnmanagedArray)

        ' Every read of the protection bytes rebuilds the per-address protection flags, so
        ' ProtectedMainMemory always follows the latest read.
        SetMainMemoryProtected()

        Return True
    End Function

    Public Function ReadSecurityMemory() As Boolean
        ' Unmanaged Data Section
        Dim lrv As Integer
        Dim UnmanagedArray As IntPtr
        UnmanagedArray = Marshal.AllocCoTaskMem(16)

        ' Read The card
        Dim iNbOfBytesToRead As Integer
        iNbOfBytesToRead = 4
        lrv = APIs.SC_SLE4442_Read_Security_Memory(mHCard, UnmanagedArray)
        If lrv Then
            Marshal.FreeCoTaskMem(UnmanagedArray)
            Return False
        End If

        ' Copy from pointer to Managed Array
        Marshal.Copy(UnmanagedArray, mSecurityMemory, 0, iNbOfBytesToRead)

        ' Free unmanaged data
        Marshal.FreeCoTaskMem(UnmanagedArray)

        Return True
    End Function

    Public Function Write(ByVal mCustomer As String, ByVal mReceiver As String, ByVal mSupplier As String, ByVal mMaterial As String, ByVal mCarrier As String) As Boolean
        Dim enc As ASCIIEncoding
        enc = New ASCIIEncoding

        ' Padding to length - 1 gives exactly 31 characters when the input is shorter, leaving
        ' room for the zero terminator at offset + 31. An input longer than 31 characters stays
        ' longer, fails the check below and makes Write return False.
        mCustomer = mCustomer.PadRight(SC_CUSTOMER_LENGTH - 1, " "c)
        mReceiver = mReceiver.PadRight(SC_RECEIVER_LENGTH - 1, " "c)
        mSupplier = mSupplier.PadRight(SC_SUPPLIER_LENGTH - 1, " "c)
        mMaterial = mMaterial.PadRight(SC_MATERIAL_LENGTH - 1, " "c)
        mCarrier = mCarrier.PadRight(SC_CARRIER_LENGTH - 1, " "c)

        Dim cLen As Integer
        Dim i As Integer
        ' Fields are placed in the cached image one at a time. If a later field is too long, the
        ' method returns False with the earlier fields already changed in mMainMemory, but nothing
        ' is sent to the card.
        mMainMemory(SC_MAGIC_NUMBER_OFFSET) = SC_MAGIC_NUMBER_WEIGH

        cLen = mCustomer.Length
        If cLen < SC_CUSTOMER_LENGTH Then
            For i = 0 To cLen - 1
                ' Asc and CByte turn each character into one byte. With customer "ACME", bytes 32
                ' to 35 get the letters, bytes 36 to 62 get spaces, and byte 63 gets 0.
                mMainMemory(SC_CUSTOMER_OFFSET + i) = CByte(Asc(mCustomer.Substring(i, 1)))
            Next
            mMainMemory(SC_CUSTOMER_OFFSET + cLen) = CByte(0)
        Else
            Return False
        End If

        ' receiver
        cLen = mReceiver.Length
        If cLen < SC_RECEIVER_LENGTH Then
            For i = 0 To cLen - 1
                mMainMemory(SC_RECEIVER_OFFSET + i) = CByte(Asc(mReceiver.Substring(i, 1)))
            Next
            mMainMemory(SC_RECEIVER_OFFSET + cLen) = CByte(0)
        Else
            Return False
        End If

        ' supplier
        cLen = mSupplier.Length
        If cLen < SC_SUPPLIER_LENGTH Then
            For i = 0 To cLen - 1
                mMainMemory(SC_SUPPLIER_OFFSET + i) = CByte(Asc(mSupplier.Substring(i, 1)))
            Next
            mMainMemory(SC_SUPPLIER_OFFSET + cLen) = CByte(0)
        Else
            Return False
        End If

        ' set material
        cLen = mMaterial.Length
        If cLen < SC_MATERIAL_LENGTH Then
            For i = 0 To cLen - 1
                mMainMemory(SC_MATERIAL_OFFSET + i) = CByte(Asc(mMaterial.Substring(i, 1)))
            Next
            mMainMemory(SC_MATERIAL_OFFSET + cLen) = CByte(0)
        Else
            Return False
        End If

        ' set carrier
        cLen = mCarrier.Length
        If cLen < SC_CARRIER_LENGTH Then
            For i = 0 To cLen - 1
                mMainMemory(SC_CARRIER_OFFSET + i) = CByte(Asc(mCarrier.Substring(i, 1)))
            Next
            mMainMemory(SC_CARRIER_OFFSET + cLen) = CByte(0)
        Else
            Return False
        End If

        ' Sends the entire 256-byte image, so bytes outside the record fields go back exactly as
        ' they were read at connect time.
        Return WriteMainMemory()
    End Function

    Private Function WriteMainMemory() As Boolean
        Dim lrv As Integer

        ' Returns False without touching the card unless VerifyPIN succeeded on this connection.
        If Not mVerified Then Return False

        ' Unmanaged Data Section
        Dim UnmanagedArray As IntPtr
        UnmanagedArray = Marshal.AllocCoTaskMem(1024)

        ' Number of Bytes to Write
        Dim iNbBytesToWrite As Integer
        iNbBytesToWrite = 256

        ' Copy from managed array to unmanaged data
        Marshal.Copy(mMainMemory, 0, UnmanagedArray, iNbBytesToWrite)

        ' Write to SmartCard
        lrv = APIs.SC_SLE4442_Update_Main_Memory(mHCard, UnmanagedArray, 0, iNbBytesToWrite)
        If lrv Then
            Marshal.FreeCoTaskMem(UnmanagedArray)
            Return False
        End If

        ' Free Unmanaged Data
        Marshal.FreeCoTaskMem(UnmanagedArray)

        Return True
    End Function

    Private Function WriteProtectionMemory() As Boolean
        Dim lrv As Integer

        ' Unmanaged Data Section
        Dim UnmanagedArray As IntPtr
        UnmanagedArray = Marshal.AllocCoTaskMem(16)

        ' Number of bytes to write
        Dim iNbBytesToWrite As Integer
        iNbBytesToWrite = 4

        ' Copy from managed array to unmanaged data
        Marshal.Copy(mProtectionMemory, 0, UnmanagedArray, iNbBytesToWrite)

        ' Write to SmartCard
        lrv = APIs.SC_SLE4442_Write_Protection_Memory(mHCard, UnmanagedArray, 0, iNbBytesToWrite)
        If lrv Then
            Marshal.FreeCoTaskMem(UnmanagedArray)
            Return False
        End If

        ' Free unmanaged data
        Marshal.FreeCoTaskMem(UnmanagedArray)

        Return True
    End Function

    Private Function WriteSecurityMemory() As Boolean
        Dim lrv As Integer

        ' Unmanaged data section
        Dim UnmanagedArray As IntPtr
        UnmanagedArray = Marshal.AllocCoTaskMem(16)

        ' Number of bytes to write
        Dim iNbBytesToWrite As Integer
        iNbBytesToWrite = 3

        ' Copy from managed array to unmanaged data
        Marshal.Copy(mSecurityMemory, 1, UnmanagedArray, iNbBytesToWrite)

        ' Write to SmartCard
        lrv = APIs.SC_SLE4442_Update_Security_Memory(mHCard, UnmanagedArray, 1, iNbBytesToWrite)
        If lrv Then
            Marshal.FreeCoTaskMem(UnmanagedArray)
            Return False
        End If

        ' Free unmanaged data
        Marshal.FreeCoTaskMem(UnmanagedArray)

        Return True
    End Function

    Private Sub SetMainMemoryProtected()
        Dim [cByte] As Byte
        Dim bpnt As Byte
        Dim nCounter As Integer
        Dim nCount As Integer
        Dim ntmp As Integer

        ' A clear bit marks the matching main-memory byte as protected; a set bit marks it
        ' writable. Protection byte n, bit k maps to address n*8+k. For example, a first byte of
        ' &HFE has only bit 0 clear, so address 0 is protected and addresses 1 to 7 are not.
        For nCount = 0 To 3
            [cByte] = mProtectionMemory(nCount)
            bpnt = 1
            For nCounter = 0 To 7
                ntmp = [cByte] And bpnt
                If ntmp = 0 Then
                    mProtectedMainMemory(nCount * 8 + nCounter) = True
                Else
                    mProtectedMainMemory(nCount * 8 + nCounter) = False
                End If
                ' bpnt is a Byte, so doubling 128 to 256 would overflow and throw. The doubling
                ' therefore stops after bit 7 has been tested.
                If nCounter < 7 Then
                    bpnt = bpnt * 2
                End If
            Next
        Next
    End Sub
End Class
