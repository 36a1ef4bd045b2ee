Imports System.Runtime.InteropServices

''' <summary>
''' Declarations of the Windows smart-card calls (winscard) and of the card-reader library's
''' SLE4442 memory-card calls that SmartCard uses. Every function returns 0 on success.
''' </summary>
Public Class APIs

    Public Const SCARD_S_SUCCESS As Integer = 0
    ''' <summary>
    ''' Scope for SCardEstablishContext: the context works in the calling user's domain.
    ''' </summary>
    Public Const SCARD_SCOPE_USER As Integer = 0
    ''' <summary>
    ''' The protocol values are bit flags that can be combined with Or. A value of 3 (T0 Or T1) lets
    ''' SCardConnect choose either protocol, and pdwActiveProtocol reports the one it chose.
    ''' </summary>
    Public Const SCARD_PROTOCOL_T0 As Integer = 1
    Public Const SCARD_PROTOCOL_T1 As Integer = 2
    ''' <summary>
    ''' Disposition for SCardDisconnect: the card is powered down when the connection is released.
    ''' </summary>
    Public Const SCARD_UNPOWER_CARD As Integer = 2

    ''' <summary>
    ''' The context handle comes back through phContext, and the same value is passed to
    ''' SCardReleaseContext once the context is no longer needed.
    ''' </summary>
    Public Declare Function SCardEstablishContext Lib "winscard.dll" (ByVal dwScope As Integer, ByVal pvReserved1 As Integer, ByVal pvReserved2 As Integer, ByRef phContext As Integer) As Integer
    Public Declare Function SCardReleaseContext Lib "winscard.dll" (ByVal hContext As Integer) As Integer
    ''' <summary>
    ''' This is the ANSI form, which returns the reader names as null-terminated strings ended by an
    ''' extra null. Passing IntPtr.Zero as mszReaders returns the needed length in pcchReaders, so
    ''' the caller asks for the size first and then passes an unmanaged buffer that large.
    ''' </summary>
    Public Declare Function SCardListReaders Lib "winscard.dll" Alias "SCardListReadersA" (ByVal hContext As Integer, ByVal mszGroups As IntPtr, ByVal mszReaders As IntPtr, ByRef pcchReaders As Integer) As Integer
    ''' <summary>
    ''' Declare marshals String as ANSI, which matches the A entry point. szReader is one of the
    ''' names SCardListReaders returned.
    ''' </summary>
    Public Declare Function SCardConnect Lib "winscard.dll" Alias "SCardConnectA" (ByVal hContext As Integer, ByVal szReader As String, ByVal dwShareMode As Integer, ByVal dwPreferredProtocols As Integer, ByRef phCard As Integer, ByRef pdwActiveProtocol As Integer) As Integer
    Public Declare Function SCardDisconnect Lib "winscard.dll" (ByVal hCard As Integer, ByVal dwDisposition As Integer) As Integer
    ''' <summary>
    ''' pcbAtrLen goes in as the size of pbAtr and comes back as the length of the ATR written into
    ''' it.
    ''' </summary>
    Public Declare Function SCardStatus Lib "winscard.dll" Alias "SCardStatusA" (ByVal hCard As Integer, ByVal szReaderName As IntPtr, ByRef pcchReaderLen As Integer, ByRef pdwState As Integer, ByRef pdwProtocol As Integer, ByVal pbAtr As Byte(), ByRef pcbAtrLen As Integer) As Integer

    ''' <summary>
    ''' pbData is a raw pointer, so the caller allocates unmanaged memory of at least ulLength bytes
    ''' and copies it to or from a managed array itself. ulAddress is the byte offset in main
    ''' memory.
    ''' </summary>
    Public Declare Function SC_SLE4442_Read_Main_Memory Lib "sle4442.dll" (ByVal hCard As Integer, ByVal pbData As IntPtr, ByVal ulAddress As Integer, ByVal ulLength As Integer) As Integer
    Public Declare Function SC_SLE4442_Update_Main_Memory Lib "sle4442.dll" (ByVal hCard As Integer, ByVal pbData As IntPtr, ByVal ulAddress As Integer, ByVal ulLength As Integer) As Integer
    ''' <summary>
    ''' This call has no length argument, so pbData must hold the whole protection memory.
    ''' </summary>
    Public Declare Function SC_SLE4442_Read_Protection_Memory Lib "sle4442.dll" (ByVal hCard As Integer, ByVal pbData As IntPtr) As Integer
    Public Declare Function SC_SLE4442_Write_Protection_Memory Lib "sle4442.dll" (ByVal hCard As Integer, ByVal pbData As IntPtr, ByVal ulAddress As Integer, ByVal ulLength As Integer) As Integer
    Public Declare Function SC_SLE4442_Read_Security_Memory Lib "sle4442.dll" (ByVal hCard As Integer, ByVal pbData As IntPtr) As Integer
    Public Declare Function SC_SLE4442_Update_Security_Memory Lib "sle4442.dll" (ByVal hCard As Integer, ByVal pbData As IntPtr, ByVal ulAddress As Integer, ByVal ulLength As Integer) As Integer
    ''' <summary>
    ''' Presents the three bytes of the card's programmable security code. On an SLE4442 the
    ''' memories can be updated only after this succeeds, and each failure lowers the card's error
    ''' counter.
    ''' </summary>
    Public Declare Function SC_SLE4442_Compare_Verification_Data Lib "sle4442.dll" (ByVal hCard As Integer, ByVal b1 As Byte, ByVal b2 As Byte, ByVal b3 As Byte) As Integer

End Class
