' Holds the application-wide settings that the licensing forms read: a licence version constant,
' the executable's folder, and customizable branding and contact values with their defaults. It
' also holds the scale identification types. Every value is shared module state, so a caller sets
' these properties before showing the licensing forms. For example, FormStartup reads Logo and
' NoWaitCheckLicenseTimeout when it loads.
Imports System.Windows.Forms
Public Module Common

    Public Const ACTUAL_LIC_VER As Integer = 1
    ''' <summary>
    ''' Ends with a backslash so callers can append a file name directly. It is computed once, when
    ''' the module is first used.
    ''' </summary>
    Public AppPath As String = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\"

#Region "Customizzazioni applicazione per gestione licenza"
    Private _Logo As Drawing.Image = Nothing
    Public Property Logo() As System.Drawing.Image
        Get
            Return _Logo
        End Get
        Set(ByVal value As System.Drawing.Image)
            _Logo = value
        End Set
    End Property
    Private _ApplicationTitle As String = String.Empty
    Public Property ApplicationTitle() As String
        Get
            Return _ApplicationTitle
        End Get
        Set(ByVal value As String)
            _ApplicationTitle = value
        End Set
    End Property
    Private _PhoneNumber As String = "+39 000 123456"
    Public Property PhoneNumber() As String
        Get
            Return _PhoneNumber
        End Get
        Set(ByVal value As String)
            _PhoneNumber = value
        End Set
    End Property
    Private _EMailAddress As String = "info@vendor.example"
    Public Property EMailAddress() As String
        Get
            Return _EMailAddress
        End Get
        Set(ByVal value As String)
            _EMailAddress = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to True, so a demo is offered unless the host application turns it off.
    ''' </summary>
    Private _AskDemo As Boolean = True
    Public Property AskDemo() As Boolean
        Get
            Return _AskDemo
        End Get
        Set(ByVal value As Boolean)
            _AskDemo = value
        End Set
    End Property
    Private _ExpireWarningDays As Integer = 30
    Public Property ExpireWarningDays() As Integer
        Get
            Return _ExpireWarningDays
        End Get
        Set(ByVal value As Integer)
            _ExpireWarningDays = value
        End Set
    End Property
    ''' <summary>
    ''' IIf evaluates both branches, so the product name is read even when a title is set. IIf
    ''' returns an Object, which is converted to String on return. An empty or Nothing title falls
    ''' back to the product name.
    ''' </summary>
    Public Function GetProductTitle() As String
        Return IIf(String.IsNullOrEmpty(ApplicationTitle), ModuleLicense.Application_ProductName, ApplicationTitle)
    End Function
    Private _noSoftwareTimeout As Boolean = False
    Public Property NoSoftwareTimeout() As Boolean
        Get
            Return _noSoftwareTimeout
        End Get
        Set(ByVal value As Boolean)
            _noSoftwareTimeout = value
        End Set
    End Property
    ''' <summary>
    ''' When True, FormStartup enables the demo button as soon as it loads instead of running its
    ''' countdown.
    ''' </summary>
    Private _noWaitCheckLicenseTimeout As Boolean = False
    Public Property NoWaitCheckLicenseTimeout() As Boolean
        Get
            Return _noWaitCheckLicenseTimeout
        End Get
        Set(ByVal value As Boolean)
            _noWaitCheckLicenseTimeout = value
        End Set
    End Property
#End Region

#Region "Identificazione bilancia"
    ''' <summary>
    ''' None has the value 0, so a new or default stFoundScale reports no scale until ScaleType is
    ''' assigned.
    ''' </summary>
    Public Enum eScaleType As Integer
        None
        Serial
        TCP
    End Enum
#End Region

#Region "strutture"
    ''' <summary>
    ''' Nothing here checks that the serial or TCP fields agree with ScaleType; callers must fill in
    ''' the fields that match the type.
    ''' </summary>
    Public Structure stFoundScale
        Dim ScaleType As eScaleType
        Dim SerialPortName As String
        Dim TCPAddress As String
        Dim TCPPort As Integer
    End Structure
#End Region
End Module
