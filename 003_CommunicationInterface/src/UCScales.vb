' Shows the configured weighing scales in a list view and keeps each row in step with its
' ClassScale: the row's Tag holds the scale and the scale's ListItem holds the row, so either side
' can reach the other. The context menu lets the user add, configure, delete, connect, disconnect
' and listen to scales. LoadScales and LoadScale build rows from the XML files under
' Configuration\ComConfig\Scales. Adding and configuring open FormConfiguration, save through
' SaveConfiguration, then reload the file with LoadScale. Events from the WithEvents Scales
' collection update row icons and status texts and are then re-raised to the host. The check and
' selection handlers keep _SelectedScales in step with the list.
Imports CommunicationInterface.ClassScales

''' <summary>
''' Lista delle bilance configurate
''' </summary>
Public Class UCScales

    ''' <summary>
    ''' Row states passed to RefreshListItem, each mapped there to an icon index and, for some, a
    ''' status text; _Connected is the zero value and so the default of the Mode field.
    ''' </summary>
    Private Enum _Mode As Integer
        _Connected
        _Disconnected
        _TimeOut
        _NoParser
        _Nodisplay
    End Enum

#Region " Variables "

    '#################Locals Variables

    Private _ParentContainer As System.Windows.Forms.Form = Nothing

    ''' <summary>
    ''' Starts at _Connected and changes only in the _Nodisplay branch of RefreshListItem; while it
    ''' equals _Nodisplay, Scales_GotScaleData neither refreshes rows nor forwards data to the host.
    ''' </summary>
    Private Mode As _Mode

    ''' <summary>
    ''' The handlers in the Bilance region are bound to this field through Handles clauses, so
    ''' assigning a new object, as LoadScales, LoadScale and the AllScales setter can do, moves
    ''' every handler to the new collection and events of the old one no longer reach this control.
    ''' </summary>
    Private WithEvents Scales As ClassScales = Nothing
    'Se uguale a -1 = non modificato. 0 significa non caricare nessuna bilancia
    Private _MAXScales As Int16 = 255

    ''' <summary>
    ''' Compared with the list view's Name in RefreshText to choose the caption; the constructor
    ''' sets it to ListViewScales.Name, so the scales caption shows, and any other value would
    ''' select the printers caption.
    ''' </summary>
    Private _ListViewVisibile As String = String.Empty

    Private m_IniFile As String
    Private m_UseDebug As Boolean

    'Usata per abilitare l'utilizzo della tastiera a video
    Private _ShowKeyboardOnScreen As Boolean = False

    ''' <summary>
    ''' Scales the user has picked, kept in step by the check and selection handlers; it stays
    ''' Nothing until one of them, LoadScales or ConfigureSelectedScale creates it, or a host
    ''' assigns a list through SelectedScales.
    ''' </summary>
    Private _SelectedScales As List(Of ClassScale)

    ''' <summary>
    ''' Read by the AllowScaleManagement setter and by the right-click handlers, which show, hide or
    ''' disable the management menu items from it.
    ''' </summary>
    Private m_AllowScaleManagement As Boolean = True

#Region " Enabled Interface Languages "

    ''' <summary>
    ''' Default English texts; each is replaced through the matching write-only property below and
    ''' reaches the screen only when RefreshText, one of the SetText overloads or TranslateAll next
    ''' copies it out.
    ''' </summary>
    Private _Text_AvailableScales As String = "Available Scales"
    Private _Text_AvailablePrinters As String = "Available Printers"
    Private _Text_Disconnected As String = "Disconnected"
    Private _Text_Remove As String = "Remove"
    Private _Text_OnLine As String = "On Line"
    Private _Text_OffLine As String = "Off Line"
    Private _Text_GenericError As String = "Error"
    Private _Text_ErrorSavingConfiguration As String = "Error saving configuration !"

    'ListView
    Private _Text_ListColumnScale As String = "Scales"
    Private _Text_ListColumnConnection As String = "Connection"
    Private _Text_ListColumnStatus As String = "Status"
    Private _Text_ListColumnListener As String = "Listener"
    Private _Text_ListColumnData As String = "Data"
    Private _Text_ListColumnSpeed As String = "Speed"
    Private _Text_ListColumnAdvanced As String = "Advanced"

    Private _Text_ListColumnPrinter As String = "Printers"
    Private _Text_ListColumnPrinterConnection As String = "Connection"
    Private _Text_ListColumnStatusPrinter As String = "Status"

    'ContextMenuStripChoice
    Private _Text_ContextMenuAddNewScale As String = "Add new scale"
    Private _Text_ContextMenuConfigure As String = "Configure"
    Private _Text_ContextMenuDelete As String = "Delete"
    Private _Text_ContextMenuConnect As String = "Connect"
    Private _Text_ContextMenuDisconnect As String = "Disconnect"
    Private _Text_ContextMenuStartListener As String = "Start Listener"
    Private _Text_ContextMenuStopListener As String = "Stop Listener"
    Private _Text_ContextMenuDetails As String = "Details"

    'ContextMenuStripPrinters
    Private _Text_ContextMenuAddNewPrinter As String = "Add new scale"
    Private _Text_ContextMenuConfigurePrinter As String = "Configure"
    Private _Text_ContextMenuDeletePrinter As String = "Delete"

    Private _Text_Switch_Panel_Printer As String = "Printers"
    Private _Text_Switch_Panel_Scales As String = "Scales"

    'Scale ( Network connection )
    Private _Text_LoadMessage As String = "Loading Data ..."
    Private _Text_ConnectionScaleMessage As String = "Connected"
    Private _Text_DisconnectionScaleMessage As String = "Disconnected"
    Private _Text_OnLineScaleMessage As String = "On Line"
    Private _Text_OffLineScaleMessage As String = "Off Line"
    Private _Text_AlreadyDisconnectedScaleMessage As String = "Already Disconnected"
    Private _Text_ObjectNothingMessage As String = "Object is nothing"
    Private _Text_NotConnectedToScale As String = "Not Connected to scale"

    ' Form configuration
    Private _Text_CommunicationConfiguration As String = "Communication Configuration"


    'basic
    Private _Text_BasicTabPage As String = "Basic"
    Private _Text_COMTabPage As String = "COM"
    Private _Text_TCPTabPage As String = "TCP-IP"
    Private _Text_AdvantageTabPage As String = "Advanced"
    Private _Text_ServerTabPage As String = "Server"
    'basic
    Private _Text_CommunicationModeSelection As String = "Select communication mode"

    'basic
    Private _Text_TCPCommunicationMode As String = "TCP - IP (Network)"
    Private _Text_COMCommunicationMode As String = "COM (Serial Port)"

    'COM
    Private _Text_SerialPortConfiguration As String = "Serial port configuration"
    Private _Text_SerialPort As String = "Serial Port"
    Private _Text_Baudrate As String = "Baudrate"
    Private _Text_Parity As String = "Parity"
    Private _Text_Databit As String = "Databit"
    Private _Text_Stopbit As String = "Stopbit"


    'tcp
    Private _Text_NetworkConfiguration As String = "Network configuration"
    Private _Text_IPAddress As String = "IP Address"
    Private _Text_Port As String = "Port"
    Private _Text_UseProxyServer As String = "Use proxy server"
    Private _Text_TestConnection As String = "Test Connection"

    'avanzato
    Private _Text_AdvancedSettings As String = "Advanced settings"

    Private _Text_Address485 As String = "Address 485"
    Private _Text_TransmissionSuffix As String = "Transmission suffix"
    Private _Text_ReceivingSuffix As String = "Receiving suffix"
    Private _Text_TimerRequest As String = "Timer request"
    Private _Text_UnitaDiMisura As String = "Unit of Measure"
    Private _Text_UseKernelAPI As String = "Use kernel API"

    'server
    Private _Text_ServerSettings As String = "Server Settings"
    Private _Text_EnableServer As String = "Enable Server"

    Private _Text_SelectLocalAddress As String = "Select Local Address"
    Private _Text_SelectLocalPort As String = "Select Local Port"
    Private _Text_MaxPendingConnectionQueueLenght As String = "Max Pending Connection Queue Lenght"

    Private _Text_Platform_Error_Message As String = "Configure one platform at least"
    Private _Text_Platform As String = "Platform"

    Private _Text_Platform_Capacity As String = "Capacity:"
    Private _Text_Platform_Division As String = "Division:"
    Private _Text_Platform_Decimals As String = "Decimals:"
    Private _Text_Metrical As String = "Metrical Info"
    Private _Text_Extra As String = "Generic Info"
    Private _Text_Alibi As String = "With Alibi Memory"
    Private _Text_Approved As String = "Approved"

    Private _Text_ListenMode As String = "Listen Mode"
    Private _Text_CheckListenMode As String = "Use only listen Mode"
    Private _Text_UseKeepAlive As String = "Use keep alive command"

    Private _Text_Class As String = "Class"



    Private _TextFormConfiguration As String = "Configuration"
    Private _TextScaleConfiguration As String = "Scale Configuration"
    Private _TextScaleDescription As String = "Scale Description"
    Private _TextTabScaleConfiguration As String = "Communication"
    Private _TextTabMetricalInfo As String = "Metrical Info"
    Private _ErrorDescriptionMessage As String = "Insert a valid description"

    Private _TextDescriptionExists As String = "Another scale has been configured with this description. Cannot continue."
    Private _TextMaxScaleNumberExceededError As String = "Max configurable scale number is :"

    Private _Text_Automatic_Search As String = "Automatic Search"
    Private _Text_UdpNetwork_Scales As String = "UDP (Network)"
    Private _Text_CheckSum As String = "Calcola CheckSum"
    Private _Text_Reciving_Prefix As String = "Receiving Prefix"
    Private _Text_TransmissionPrefix As String = "Transmission prefix"
    Private _Text_CommandTimeout As String = "Command Timeout"
    Private _Text_ExperMode_Title As String = "Expert Mode"
    Private _Text_Expert_Mode As String = "Enable Expert Mode"
    Private _Text_LogSettings As String = "Log Settings"
    Private _Text_Enable_Log As String = "Enable Log"
    Private _Text_OKButton As String = "OK"
    Private _Text_DescriptionErrorMessage As String = "Insert a valid description"

    Private _Text_Remote As String = "Remote"


#End Region

    ''' <summary>
    ''' Copied onto each FormConfiguration just before it is shown, in both ConfigureScale and
    ''' ConfigureSelectedScale.
    ''' </summary>
    Private m_PiattaformeObbligatorie As Boolean = False

    ''' <summary>
    ''' Decides whether the add touch-screen item is visible; it is read only at Load and in the
    ''' AllowScaleManagement setter, so a later change shows up when one of those runs again.
    ''' </summary>
    Private _TouchScreenCompatible As Boolean = False

#End Region

#Region " Proprieties "

    Public Property PiattaformeObbligatorie() As Boolean
        Get
            Return m_PiattaformeObbligatorie
        End Get
        Set(ByVal Value As Boolean)
            m_PiattaformeObbligatorie = Value
        End Set
    End Property

    ''' <summary>
    ''' Enabled the use of software keyboard on Forms
    ''' </summary>
    Public Property ShowKeyboardOnScreen() As Boolean
        Get
            Return _ShowKeyboardOnScreen
        End Get
        Set(ByVal Value As Boolean)
            ' Passed on to every FormConfiguration this control opens, in ConfigureScale and
            ' ConfigureSelectedScale.
            _ShowKeyboardOnScreen = Value
        End Set
    End Property

    ''' <summary>
    ''' The collection of all scales
    ''' </summary>
    Public Property AllScales() As CommunicationInterface.ClassScales
        Get
            ' Returns the very object the event handlers listen to; the setter swaps that object,
            ' moving the handlers to it, but leaves the existing rows and their Tags unchanged.
            Return Scales
        End Get
        Set(ByVal Value As CommunicationInterface.ClassScales)
            Scales = Value
        End Set
    End Property

    ''' <summary>
    ''' a reference to the top level form.
    ''' Useful for scales configuration
    ''' </summary>
    Public Property ParentContainer() As System.Windows.Forms.Form
        Get
            Return _ParentContainer
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            ' Handed to LoadMonitor by Perform_ViewDetailsClick; it stays Nothing unless the host
            ' sets it.
            _ParentContainer = Value
        End Set
    End Property

    ''' <summary>
    ''' Show checkboxes on the list view - Overload property
    ''' </summary>
    Public Property ShowCheckBoxes() As Boolean
        Get
            ' Checkbox mode changes how selection works: with checkboxes shown, the selection
            ' handler leaves _SelectedScales alone in multi-select mode and clears it in single
            ' mode, and ListViewScales_ItemChecked fills it instead.
            Return ListViewScales.CheckBoxes
        End Get
        Set(ByVal Value As Boolean)
            ListViewScales.CheckBoxes = Value
        End Set
    End Property

    ''' <summary>
    ''' Enable/Disable the multiselection on the listview
    ''' </summary>
    Public Property EnableMultiSelect() As Boolean
        Get
            ' Also picks the branch in both selection handlers: in multi-select mode the check
            ' handler collects every checked row, otherwise checking one row unchecks all the
            ' others.
            Return ListViewScales.MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            ListViewScales.MultiSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' Abilita la configurabilità delle bilance touch screen
    ''' Attenzione, se si configura una bilancia come touch screen non sarà più possibile modificarlo
    ''' se non rimuovendolo dalla lista.
    ''' </summary>
    Public Property TouchScreenCompatible() As Boolean
        Get
            Return _TouchScreenCompatible
        End Get
        Set(ByVal Value As Boolean)
            _TouchScreenCompatible = Value
        End Set
    End Property

    ''' <summary>
    ''' Return the selected scale - Overload Property
    ''' </summary>
    Public Property SelectedScales() As List(Of ClassScale)
        Get
            ' The list itself is returned, not a copy made here, so a caller that changes it
            ' changes the control's selection state; Perform_ConfigureClick clears and refills it
            ' and so needs it to exist already.
            Return _SelectedScales
        End Get
        Set(ByVal Value As List(Of ClassScale))
            _SelectedScales = Value
        End Set
    End Property

    Public ReadOnly Property MAXScales() As Int16
        Get
            ' Row limit used by every add path and by the menu enabling; it changes only through
            ' SetMaxScales and LoadScales. Example: with 255 and 255 rows, Add is disabled and
            ' Perform_AddScaleClick shows the limit message instead of the dialog.
            Return _MAXScales
        End Get
    End Property

    Public Property TextMaxScaleNumberExceededError() As String
        Get
            Return _TextMaxScaleNumberExceededError
        End Get
        Set(ByVal Value As String)
            _TextMaxScaleNumberExceededError = Value
        End Set
    End Property

    Public Property AllowScaleManagement() As Boolean
        Get
            Return Me.m_AllowScaleManagement
        End Get
        Set(ByVal value As Boolean)
            Me.m_AllowScaleManagement = value

            ' Turning management on re-checks the limit, so Add is enabled only while the row
            ' count is below _MAXScales, and shows the add touch-screen item only when
            ' _TouchScreenCompatible is set. Connect, Disconnect and ToolStripMenuItem2 are not
            ' touched here, and ListViewScales_MouseClick later recomputes the listener items for
            ' the selected row.
            If Me.m_AllowScaleManagement = True Then
                If Me.ListViewScales.Items.Count >= Me._MAXScales Then
                    Me.ToolStripMenuItemAdd.Enabled = False
                Else
                    Me.ToolStripMenuItemAdd.Enabled = True
                End If
                Me.ToolStripMenuItemAdd.Visible = True
                Me.ToolStripMenuItemAddTS.Visible = Me._TouchScreenCompatible
                Me.ToolStripMenuItemConfigure.Visible = True
                Me.ToolStripMenuItemDelete.Visible = True
                Me.StartListenerToolStripMenuItem.Visible = True
                Me.StopListenerToolStripMenuItem.Visible = True
                Me.ToolStripMenuItemDetails.Visible = True
            Else
                ' Turning management off hides the items but leaves their Enabled state as it was.
                Me.ToolStripMenuItemAdd.Visible = False
                Me.ToolStripMenuItemAddTS.Visible = False
                Me.ToolStripMenuItemConfigure.Visible = False
                Me.ToolStripMenuItemDelete.Visible = False
                Me.StartListenerToolStripMenuItem.Visible = False
                Me.StopListenerToolStripMenuItem.Visible = False
                Me.ToolStripMenuItemDetails.Visible = False
            End If
        End Set
    End Property

#Region " Enabled Interface Languages "

    Public WriteOnly Property Text_AvailableScales() As String
        Set(ByVal Value As String)
            ' Every Text_ property below only stores the string. Column and menu texts follow on
            ' the next RefreshText, the connection messages on the next LoadScales, and the dialog
            ' texts each time ConfigureScale or ConfigureSelectedScale opens a dialog.
            Me._Text_AvailableScales = Value
        End Set
    End Property

    Public WriteOnly Property Text_AvailablePrinters() As String
        Set(ByVal Value As String)
            ' Shown in the caption only when _ListViewVisibile differs from the scales list's
            ' Name.
            Me._Text_AvailablePrinters = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnPrinter() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnPrinter = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnPrinterConnection() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnPrinterConnection = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuAddNewPrinter() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuAddNewPrinter = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuConfigurePrinter() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuConfigurePrinter = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuDeletePrinter() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuDeletePrinter = Value
        End Set
    End Property

    Public WriteOnly Property Text_Switch_Panel_Printer() As String
        Set(ByVal Value As String)
            Me._Text_Switch_Panel_Printer = Value
        End Set
    End Property

    Public WriteOnly Property Text_Switch_Panel_Scales() As String
        Set(ByVal Value As String)
            Me._Text_Switch_Panel_Scales = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnStatusPrinter() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnStatusPrinter = Value
        End Set
    End Property

    Public WriteOnly Property Text_Disconnected() As String
        Set(ByVal Value As String)
            Me._Text_Disconnected = Value
        End Set
    End Property

    Public WriteOnly Property Text_Remove() As String
        Set(ByVal Value As String)
            Me._Text_Remove = Value
        End Set
    End Property

    Public WriteOnly Property Text_OnLine() As String
        Set(ByVal Value As String)
            Me._Text_OnLine = Value
        End Set
    End Property

    Public WriteOnly Property Text_OffLine() As String
        Set(ByVal Value As String)
            Me._Text_OffLine = Value
        End Set
    End Property

    Public WriteOnly Property Text_GenericError() As String
        Set(ByVal Value As String)
            Me._Text_GenericError = Value
        End Set
    End Property

    Public WriteOnly Property Text_ErrorSavingConfiguration() As String
        Set(ByVal Value As String)
            Me._Text_ErrorSavingConfiguration = Value
        End Set
    End Property

    Public WriteOnly Property Text_LoadMessage() As String
        Set(ByVal Value As String)
            Me._Text_LoadMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_ConnectionScaleMessage() As String
        Set(ByVal Value As String)
            Me._Text_ConnectionScaleMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_DisconnectionScaleMessage() As String
        Set(ByVal Value As String)
            Me._Text_DisconnectionScaleMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_OnLineScaleMessage() As String
        Set(ByVal Value As String)
            Me._Text_OnLineScaleMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_OffLineScaleMessage() As String
        Set(ByVal Value As String)
            Me._Text_OffLineScaleMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_AlreadyDisconnectedScaleMessage() As String
        Set(ByVal Value As String)
            Me._Text_AlreadyDisconnectedScaleMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_ObjectNothingMessage() As String
        Set(ByVal Value As String)
            Me._Text_ObjectNothingMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_NotConnectedToScale() As String
        Set(ByVal Value As String)
            Me._Text_NotConnectedToScale = Value
        End Set
    End Property

    Public WriteOnly Property Text_CommunicationConfiguration() As String
        Set(ByVal Value As String)
            Me._Text_CommunicationConfiguration = Value
        End Set
    End Property

    Public WriteOnly Property Text_BasicTabPage() As String
        Set(ByVal Value As String)
            Me._Text_BasicTabPage = Value
        End Set
    End Property

    Public WriteOnly Property Text_COMTabPage() As String
        Set(ByVal Value As String)
            Me._Text_COMTabPage = Value
        End Set
    End Property

    Public WriteOnly Property Text_TCPTabPage() As String
        Set(ByVal Value As String)
            Me._Text_TCPTabPage = Value
        End Set
    End Property

    Public WriteOnly Property Text_AdvantageTabPage() As String
        Set(ByVal Value As String)
            Me._Text_AdvantageTabPage = Value
        End Set
    End Property

    Public WriteOnly Property Text_ServerTabPage() As String
        Set(ByVal Value As String)
            Me._Text_ServerTabPage = Value
        End Set
    End Property

    Public WriteOnly Property Text_CommunicationModeSelection() As String
        Set(ByVal Value As String)
            Me._Text_CommunicationModeSelection = Value
        End Set
    End Property

    Public WriteOnly Property Text_TCPCommunicationMode() As String
        Set(ByVal Value As String)
            Me._Text_TCPCommunicationMode = Value
        End Set
    End Property

    Public WriteOnly Property Text_COMCommunicationMode() As String
        Set(ByVal Value As String)
            Me._Text_COMCommunicationMode = Value
        End Set
    End Property

    Public WriteOnly Property Text_SerialPortConfiguration() As String
        Set(ByVal Value As String)
            Me._Text_SerialPortConfiguration = Value
        End Set
    End Property

    Public WriteOnly Property Text_SerialPort() As String
        Set(ByVal Value As String)
            Me._Text_SerialPort = Value
        End Set
    End Property

    Public WriteOnly Property Text_Baudrate() As String
        Set(ByVal Value As String)
            Me._Text_Baudrate = Value
        End Set
    End Property

    Public WriteOnly Property Text_Parity() As String
        Set(ByVal Value As String)
            Me._Text_Parity = Value
        End Set
    End Property

    Public WriteOnly Property Text_Databit() As String
        Set(ByVal Value As String)
            Me._Text_Databit = Value
        End Set
    End Property

    Public WriteOnly Property Text_Stopbit() As String
        Set(ByVal Value As String)
            Me._Text_Stopbit = Value
        End Set
    End Property

    Public WriteOnly Property Text_NetworkConfiguration() As String
        Set(ByVal Value As String)
            Me._Text_NetworkConfiguration = Value
        End Set
    End Property

    Public WriteOnly Property Text_IPAddress() As String
        Set(ByVal Value As String)
            Me._Text_IPAddress = Value
        End Set
    End Property

    Public WriteOnly Property Text_Port() As String
        Set(ByVal Value As String)
            Me._Text_Port = Value
        End Set
    End Property

    Public WriteOnly Property Text_UseProxyServer() As String
        Set(ByVal Value As String)
            Me._Text_UseProxyServer = Value
        End Set
    End Property

    Public WriteOnly Property Text_TestConnection() As String
        Set(ByVal Value As String)
            Me._Text_TestConnection = Value
        End Set
    End Property

    Public WriteOnly Property Text_AdvancedSettings() As String
        Set(ByVal Value As String)
            Me._Text_AdvancedSettings = Value
        End Set
    End Property

    Public WriteOnly Property Text_Address485() As String
        Set(ByVal Value As String)
            Me._Text_Address485 = Value
        End Set
    End Property

    Public WriteOnly Property Text_TransmissionSuffix() As String
        Set(ByVal Value As String)
            Me._Text_TransmissionSuffix = Value
        End Set
    End Property

    Public WriteOnly Property Text_ReceivingSuffix() As String
        Set(ByVal Value As String)
            Me._Text_ReceivingSuffix = Value
        End Set
    End Property

    Public WriteOnly Property Text_TimerRequest() As String
        Set(ByVal Value As String)
            Me._Text_TimerRequest = Value
        End Set
    End Property

    Public WriteOnly Property Text_UnitaDiMisura() As String
        Set(ByVal Value As String)
            Me._Text_UnitaDiMisura = Value
        End Set
    End Property

    Public WriteOnly Property Text_UseKernelAPI() As String
        Set(ByVal Value As String)
            Me._Text_UseKernelAPI = Value
        End Set
    End Property

    Public WriteOnly Property Text_ServerSettings() As String
        Set(ByVal Value As String)
            Me._Text_ServerSettings = Value
        End Set
    End Property

    Public WriteOnly Property Text_EnableServer() As String
        Set(ByVal Value As String)
            Me._Text_EnableServer = Value
        End Set
    End Property

    Public WriteOnly Property Text_SelectLocalAddress() As String
        Set(ByVal Value As String)
            Me._Text_SelectLocalAddress = Value
        End Set
    End Property

    Public WriteOnly Property Text_SelectLocalPort() As String
        Set(ByVal Value As String)
            Me._Text_SelectLocalPort = Value
        End Set
    End Property

    Public WriteOnly Property Text_MaxPendingConnectionQueueLenght() As String
        Set(ByVal Value As String)
            Me._Text_MaxPendingConnectionQueueLenght = Value
        End Set
    End Property

    Public WriteOnly Property Text_Platform_Error_Message() As String
        Set(ByVal Value As String)
            Me._Text_Platform_Error_Message = Value
        End Set
    End Property

    Public WriteOnly Property Text_Platform() As String
        Set(ByVal Value As String)
            Me._Text_Platform = Value
        End Set
    End Property

    Public WriteOnly Property Text_Platform_Capacity() As String
        Set(ByVal Value As String)
            Me._Text_Platform_Capacity = Value
        End Set
    End Property

    Public WriteOnly Property Text_Platform_Division() As String
        Set(ByVal Value As String)
            Me._Text_Platform_Division = Value
        End Set
    End Property

    Public WriteOnly Property Text_Platform_Decimals() As String
        Set(ByVal Value As String)
            Me._Text_Platform_Decimals = Value
        End Set
    End Property

    Public WriteOnly Property Text_Metrical() As String
        Set(ByVal Value As String)
            Me._Text_Metrical = Value
        End Set
    End Property

    Public WriteOnly Property Text_Extra() As String
        Set(ByVal Value As String)
            Me._Text_Extra = Value
        End Set
    End Property

    Public WriteOnly Property Text_Alibi() As String
        Set(ByVal Value As String)
            Me._Text_Alibi = Value
        End Set
    End Property

    Public WriteOnly Property Text_Approved() As String
        Set(ByVal Value As String)
            Me._Text_Approved = Value
        End Set
    End Property

    Public WriteOnly Property TextFormConfiguration() As String
        Set(ByVal Value As String)
            Me._TextFormConfiguration = Value
        End Set
    End Property

    Public WriteOnly Property TextScaleConfiguration() As String
        Set(ByVal Value As String)
            Me._TextScaleConfiguration = Value
        End Set
    End Property

    Public WriteOnly Property TextScaleDescription() As String
        Set(ByVal Value As String)
            Me._TextScaleDescription = Value
        End Set
    End Property

    Public WriteOnly Property TextTabScaleConfiguration() As String
        Set(ByVal Value As String)
            Me._TextTabScaleConfiguration = Value
        End Set
    End Property

    Public WriteOnly Property TextTabMetricalInfo() As String
        Set(ByVal Value As String)
            Me._TextTabMetricalInfo = Value
        End Set
    End Property

    Public WriteOnly Property ErrorDescriptionMessage() As String
        Set(ByVal Value As String)
            ' SetText writes this to the dialog's DescriptionErrorMessage first and then
            ' overwrites it with Text_DescriptionErrorMessage, so this value never stays on the
            ' dialog.
            Me._ErrorDescriptionMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListenMode() As String
        Set(ByVal Value As String)
            Me._Text_ListenMode = Value
        End Set
    End Property

    Public WriteOnly Property Text_CheckListenMode() As String
        Set(ByVal Value As String)
            Me._Text_CheckListenMode = Value
        End Set
    End Property

    Public WriteOnly Property Text_UseKeepAliveCommand() As String
        Set(ByVal Value As String)
            ' Stored in _Text_UseKeepAlive, which SetText copies to the dialog's
            ' Text_UseKeepAliveCommand.
            Me._Text_UseKeepAlive = Value
        End Set
    End Property

    Public WriteOnly Property Text_Automatic_Search() As String
        Set(ByVal Value As String)
            Me._Text_Automatic_Search = Value
        End Set
    End Property

    Public WriteOnly Property Text_UdpNetwork_Scale() As String
        Set(ByVal Value As String)
            Me._Text_UdpNetwork_Scales = Value
        End Set
    End Property

    Public WriteOnly Property Text_CheckSum() As String
        Set(ByVal Value As String)
            Me._Text_CheckSum = Value
        End Set
    End Property

    Public WriteOnly Property Text_Reciving_Prefix() As String
        Set(ByVal Value As String)
            Me._Text_Reciving_Prefix = Value
        End Set
    End Property

    Public WriteOnly Property Text_TransmissionPrefix() As String
        Set(ByVal Value As String)
            Me._Text_TransmissionPrefix = Value
        End Set
    End Property

    Public WriteOnly Property Text_CommandTimeout() As String
        Set(ByVal Value As String)
            Me._Text_CommandTimeout = Value
        End Set
    End Property

    Public WriteOnly Property Text_ExpertMode_Title() As String
        Set(ByVal Value As String)
            Me._Text_ExperMode_Title = Value
        End Set
    End Property

    Public WriteOnly Property Text_Expert_Mode() As String
        Set(ByVal Value As String)
            Me._Text_Expert_Mode = Value
        End Set
    End Property

    Public WriteOnly Property Text_LogSetting() As String
        Set(ByVal Value As String)
            Me._Text_LogSettings = Value
        End Set
    End Property

    Public WriteOnly Property Text_Enable_Log() As String
        Set(ByVal Value As String)
            Me._Text_Enable_Log = Value
        End Set
    End Property

    Public WriteOnly Property Text_OKButton() As String
        Set(ByVal Value As String)
            Me._Text_OKButton = Value
        End Set
    End Property

    Public WriteOnly Property Text_DescriptionErrorMessage() As String
        Set(ByVal Value As String)
            ' This is the value that ends up in the dialog's DescriptionErrorMessage, since
            ' SetText assigns it after ErrorDescriptionMessage.
            Me._Text_DescriptionErrorMessage = Value
        End Set
    End Property

    Public WriteOnly Property Text_Remote() As String
        Set(ByVal Value As String)
            Me._Text_Remote = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnScale() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnScale = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnConnection() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnConnection = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnStatus() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnStatus = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnListener() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnListener = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnData() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnData = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnSpeed() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnSpeed = Value
        End Set
    End Property

    Public WriteOnly Property Text_ListColumnAdvanced() As String
        Set(ByVal Value As String)
            Me._Text_ListColumnAdvanced = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuAddNewScale() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuAddNewScale = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuConfigure() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuConfigure = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuDelete() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuDelete = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuConnect() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuConnect = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuDisconnect() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuDisconnect = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuStartListener() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuStartListener = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuStopListener() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuStopListener = Value
        End Set
    End Property

    Public WriteOnly Property Text_ContextMenuDetails() As String
        Set(ByVal Value As String)
            Me._Text_ContextMenuDetails = Value
        End Set
    End Property

    Public WriteOnly Property TextDescriptionExists() As String
        Set(ByVal Value As String)
            Me._TextDescriptionExists = Value
        End Set
    End Property


#End Region

#End Region

#Region " Public Class "

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me._ListViewVisibile = ListViewScales.Name
        ' InitializeComponent must run first because the list view and menu items used here are
        ' created there; _ListViewVisibile is set before RefreshText because the caption choice
        ' reads it.
        Me.RefreshText()
    End Sub

#End Region


    Private Sub ToolStripMenuItemAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAdd.Click
        'Qui si aggiunge una nuova bilancia alla lista.
        Perform_AddScaleClick()

    End Sub

    Private Sub ToolStripMenuItemAddTS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemAddTS.Click
        ' The touch-screen add does not raise GotStartAddingNewScale, so hosts cannot cancel it.
        Perform_AddTouchScreenClick()
    End Sub
    Public Sub Perform_AddTouchScreenClick()
        'Qui si aggiunge una nuova bilancia alla lista.
        If (Me.ListViewScales.Items.Count < Me._MAXScales = True) Then
            ' Same limit test as Perform_AddScaleClick; ConfigureScale then opens an empty dialog
            ' with both the form and its communication control marked as touch screen.
            Me.ConfigureScale(Nothing, True)
        Else
            MessageBox.Show(Me._TextMaxScaleNumberExceededError + " " + Me._MAXScales.ToString _
                           , My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    Public Sub Perform_AddScaleClick()
        ' Starts False, so with no handler attached the dialog opens.
        Dim cancel As Boolean

        'Qui si aggiunge una nuova bilancia alla lista.
        If (Me.ListViewScales.Items.Count < Me._MAXScales = True) Then
            ' Handlers receive cancel by reference; setting it True stops the dialog from opening,
            ' and no message is shown in that case.
            RaiseEvent GotStartAddingNewScale(cancel)
            If cancel = False Then
                Me.ConfigureScale(Nothing)
            End If

        Else
            ' The message joins the configurable text and the limit, for example the default text
            ' followed by a space and 255.
            MessageBox.Show(Me._TextMaxScaleNumberExceededError + " " + Me._MAXScales.ToString _
                            , My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Public Sub Perform_ConnectClick(Optional ByVal _Sc As ClassScale = Nothing)

        ' Any exception from Go is swallowed, so the row changes only if the collection later
        ' raises a connection event for this scale.
        Try
            If _Sc Is Nothing Then
                If Not ListViewScales.SelectedItems Is Nothing Then
                    If ListViewScales.SelectedItems.Count > 0 Then
                        ' Without an argument only the first selected row is used, even when
                        ' several are selected; with no selection nothing happens.
                        _Sc = ListViewScales.SelectedItems(0).Tag
                    End If
                End If
            End If
            If Not _Sc Is Nothing Then
                _Sc.Go()
            End If

        Catch ex As Exception

        End Try

    End Sub
    Public Sub Perform_DisconnectClick(Optional ByVal _Sc As ClassScale = Nothing)

        Try

            If _Sc Is Nothing Then
                If Not ListViewScales.SelectedItems Is Nothing Then
                    If ListViewScales.SelectedItems.Count > 0 Then
                        _Sc = ListViewScales.SelectedItems(0).Tag
                    End If
                End If
            End If
            If Not _Sc Is Nothing Then
                ' Disconnects and stops the scale's timer, then finds the row whose Tag is this
                ' very object and rewrites it at once, without waiting for GotDisconnection:
                ' status (sub-item 2) and data (sub-item 4) show the disconnected text, the
                ' listener column (sub-item 3) is cleared and the icon becomes 0.
                _Sc.Disconnect()
                _Sc.TimerScale.Stop()
                _Sc.TimerScale.Enabled = False
                Dim j As Integer = 0

                For j = 0 To ListViewScales.Items.Count - 1
                    If CType(ListViewScales.Items(j).Tag, ClassScale) Is _Sc Then
                        ListViewScales.Items.Item(j).SubItems(2).Text = Me._Text_Disconnected
                        ListViewScales.Items.Item(j).SubItems(4).Text = Me._Text_Disconnected
                        ListViewScales.Items(j).ImageIndex() = 0
                        ListViewScales.Items.Item(j).SubItems(3).Text = ""
                        Exit For
                    End If

                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub Perform_DeleteClick(Optional ByVal _Sc As ClassScale = Nothing)

        If _Sc Is Nothing Then
            If Not ListViewScales.SelectedItems Is Nothing Then
                If ListViewScales.SelectedItems.Count > 0 Then
                    _Sc = ListViewScales.SelectedItems(0).Tag
                End If
            End If
        End If

        If Not _Sc Is Nothing Then
            ' Asks for confirmation with the scale's description; only Yes reaches RemoveScale,
            ' which acts only when the scale's file exists.
            If MessageBox.Show(Me._Text_Remove + " " + _Sc.Description + " ?" _
                    , My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                RemoveScale(_Sc)
            End If

        End If

    End Sub

    Public Sub Perform_ViewDetailsClick(Optional ByVal _Sc As ClassScale = Nothing)

        If _Sc Is Nothing Then
            If Not Me.ListViewScales.SelectedItems Is Nothing Then
                If Me.ListViewScales.SelectedItems.Count > 0 Then
                    ' Unlike the other Perform_ methods this checks the Tag's type, so a row
                    ' without a ClassScale is ignored instead of throwing.
                    If TypeOf Me.ListViewScales.SelectedItems(0).Tag Is ClassScale Then
                        _Sc = Me.ListViewScales.SelectedItems(0).Tag
                    End If
                End If
            End If
        End If
        If Not _Sc Is Nothing Then
            ' The monitor is given _ParentContainer, which is Nothing unless the host set
            ' ParentContainer.
            _Sc.LoadMonitor(Me._ParentContainer)
        End If

    End Sub

    Public Sub Perform_ConfigureClick(Optional ByVal _Sc As ClassScale = Nothing, Optional ByVal _AutoConnectScale As Boolean = True)
        Dim _ConfiguredScale As ClassScale = Nothing

        If _Sc Is Nothing Then
            If Not Me.ListViewScales.SelectedItems Is Nothing Then
                If Me.ListViewScales.SelectedItems.Count > 0 Then
                    _Sc = Me.ListViewScales.SelectedItems(0).Tag
                End If
            End If
        End If
        If Not _Sc Is Nothing Then

            ' Order matters: the scale is disconnected, hosts are told through
            ' GotStartConfigureScale while it is still listed, its dialog and listener are
            ' stopped, and only then does ConfigureSelectedScale remove, edit and reload it.
            _Sc.Disconnect()

            RaiseEvent GotStartConfigureScale(_Sc)

            _Sc.StopDialog()
            If _Sc.ListenerUseListener Then
                ' A failure while stopping the listener is ignored so configuration still goes on.
                Try
                    _Sc.StopListen()
                Catch ex As Exception

                End Try
            End If
            ' The result is a newly loaded ClassScale, connected at once when _AutoConnectScale is
            ' True, or Nothing when the file was missing or a step failed; Item itself is not
            ' reused as a listed scale.
            _ConfiguredScale = ConfigureSelectedScale(_Sc, _AutoConnectScale)
            ' Handlers get the result by reference, so a replacement set by a handler is what goes
            ' into the selection below.
            RaiseEvent GotConfiguredScale(_ConfiguredScale)

            ' _SelectedScales must already exist here; it is created by the selection handlers, by
            ' LoadScales, or by ConfigureSelectedScale when it selects the first row.
            Me.SelectedScales.Clear()
            Me.SelectedScales.Add(_ConfiguredScale)

        End If

    End Sub

    Private Sub ToolStripMenuItemConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemConnect.Click
        Perform_ConnectClick()
    End Sub

    Private Sub ToolStripMenuItemDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDisconnect.Click
        Perform_DisconnectClick()
    End Sub

    Private Sub ToolStripMenuItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDelete.Click
        Perform_DeleteClick()
    End Sub

    Private Sub ToolStripMenuItemDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemDetails.Click
        Perform_ViewDetailsClick()
    End Sub

    Private Sub ToolStripMenuItemConfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemConfigure.Click
        Perform_ConfigureClick()
    End Sub


    Private Sub StartListenerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartListenerToolStripMenuItem.Click
        Try
            If Not Me.ListViewScales.SelectedItems Is Nothing Then
                If Me.ListViewScales.SelectedItems.Count > 0 Then
                    ' Starts the listener only for scales configured to use one, with address,
                    ' port, queue length, receiving suffix and terminator all taken from the scale
                    ' itself, then writes the online text into the listener column, sub-item 3.
                    If Not CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale) Is Nothing Then
                        If CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerUseListener Then
                            CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).StartListener(CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerIPAddress, CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerTCPPort _
                                                                                , CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerPendingConnectionQueueLenght, CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ReceivingSuffix _
                                                                                , CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).CommandTerminator)
                            ' Skipped when StartListener throws, because the Catch swallows the
                            ' error and leaves the column unchanged.
                            Me.ListViewScales.SelectedItems(0).SubItems(3).Text = Me._Text_OnLine
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub StopListenerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopListenerToolStripMenuItem.Click
        Try
            If Not Me.ListViewScales.SelectedItems Is Nothing Then
                If Me.ListViewScales.SelectedItems.Count > 0 Then
                    If Not CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale) Is Nothing Then
                        If CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerUseListener Then
                            ' Same guards as the start handler; the offline text is written only
                            ' after StopListen returns without an exception.
                            CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).StopListen()
                            Me.ListViewScales.SelectedItems(0).SubItems(3).Text = Me._Text_OffLine
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

#Region " Selection management "
    Private Sub ListViewScales_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ListViewScales.ItemChecked
        Dim _Item As ListViewItem = Nothing

        If Me.EnableMultiSelect Then

            Try
                If Me._SelectedScales Is Nothing Then
                    Me._SelectedScales = New List(Of ClassScale)
                End If

                ' Multi-select: each event rebuilds the selection from every row, adding checked
                ' rows once and painting them yellow, removing unchecked ones and painting them
                ' white. Example: with A checked, checking B leaves A and B in the list.
                For Each _Item In Me.ListViewScales.Items
                    Try
                        If _Item.Checked Then
                            If Not Me._SelectedScales Is Nothing Then
                                If Not Me._SelectedScales.Contains(_Item.Tag) Then
                                    Me._SelectedScales.Add(_Item.Tag)
                                End If
                            End If
                            _Item.BackColor = Color.Yellow
                        Else
                            If Not Me._SelectedScales Is Nothing Then
                                If Me._SelectedScales.Contains(_Item.Tag) Then
                                    Me._SelectedScales.Remove(_Item.Tag)
                                End If
                            End If
                            _Item.BackColor = Color.White
                        End If

                    Catch ex As Exception

                    End Try
                Next

            Catch ex As Exception

            Finally
                If Not _Item Is Nothing Then
                    _Item = Nothing
                End If
            End Try

        Else

            Try
                If Me._SelectedScales Is Nothing Then
                    Me._SelectedScales = New List(Of ClassScale)
                End If

                ' Single select: only the row that raised the event is added or removed. When that
                ' row became checked, every other row is removed, painted white and unchecked;
                ' each such uncheck raises this handler again, which then only removes that row's
                ' own entry.
                For Each _Item In Me.ListViewScales.Items
                    Try
                        If _Item.Index = e.Item.Index Then
                            If e.Item.Checked Then
                                If Not Me._SelectedScales Is Nothing Then
                                    If Not Me._SelectedScales.Contains(_Item.Tag) Then
                                        Me._SelectedScales.Add(_Item.Tag)
                                    End If
                                End If
                                _Item.BackColor = Color.Yellow
                            Else
                                If Not Me._SelectedScales Is Nothing Then
                                    If Me._SelectedScales.Contains(_Item.Tag) Then
                                        Me._SelectedScales.Remove(_Item.Tag)
                                    End If
                                End If
                                _Item.BackColor = Color.White
                            End If
                        ElseIf e.Item.Checked Then
                            If Not Me._SelectedScales Is Nothing Then
                                If Me._SelectedScales.Contains(_Item.Tag) Then
                                    Me._SelectedScales.Remove(_Item.Tag)
                                End If
                            End If
                            _Item.BackColor = Color.White
                            ' Example: A checked, user checks B; B is added and yellow, A is
                            ' unchecked, and the nested event for A removes it, leaving only B.
                            _Item.Checked = False
                        End If

                    Catch ex As Exception

                    End Try
                Next

            Catch ex As Exception

            Finally
                If Not _Item Is Nothing Then
                    _Item = Nothing
                End If
            End Try

        End If


    End Sub

    Private Sub ListViewScales_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListViewScales.ItemSelectionChanged


        If Me.EnableMultiSelect Then

            ' With checkboxes shown this branch does nothing, leaving the multi-select list to the
            ' check handler.
            If Not Me.ShowCheckBoxes Then
                Dim _Item As ListViewItem = Nothing
                Try
                    If Me._SelectedScales Is Nothing Then
                        Me._SelectedScales = New List(Of ClassScale)
                    End If

                    ' Every row is first painted white and its scale removed, then only the row
                    ' that raised the event is added back if it became selected, so even in
                    ' multi-select mode _SelectedScales holds at most that one scale afterwards.
                    For Each _Item In Me.ListViewScales.Items
                        _Item.BackColor = Color.White

                        Try
                            If Not Me._SelectedScales Is Nothing Then
                                If Me._SelectedScales.Contains(_Item.Tag) Then
                                    Me._SelectedScales.Remove(_Item.Tag)
                                End If
                            End If

                            If e.Item Is _Item And e.IsSelected Then
                                If Not Me._SelectedScales.Contains(e.Item.Tag) Then
                                    Me._SelectedScales.Add(e.Item.Tag)
                                    e.Item.BackColor = Color.Yellow
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Next

                Catch ex As Exception

                Finally
                    If Not _Item Is Nothing Then
                        _Item = Nothing
                    End If
                End Try
            End If
        Else
            ' Single-select mode clears the list on every selection event, also when checkboxes
            ' are shown, in which case nothing below refills it.
            If Not Me._SelectedScales Is Nothing Then
                Me._SelectedScales.Clear()
            End If


            If Not Me.ShowCheckBoxes Then
                Dim _Item As ListViewItem = Nothing
                Try
                    If Me._SelectedScales Is Nothing Then
                        Me._SelectedScales = New List(Of ClassScale)
                    End If

                    For Each _Item In Me.ListViewScales.Items
                        _Item.BackColor = Color.White

                        Try
                            ' Deselecting the old row raises an event with IsSelected False, which
                            ' only clears; selecting the new row adds it, paints it yellow and
                            ' raises GotChangeScale once.
                            If e.Item Is _Item And e.IsSelected Then
                                If Not Me._SelectedScales.Contains(e.Item.Tag) Then
                                    Me._SelectedScales.Add(e.Item.Tag)
                                    e.Item.BackColor = Color.Yellow
                                    RaiseEvent GotChangeScale()
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Next

                Catch ex As Exception

                Finally
                    If Not _Item Is Nothing Then
                        _Item = Nothing
                    End If
                End Try
            End If
        End If

    End Sub
#End Region


    Private Sub ListViewScales_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewScales.MouseClick

        If Not Me.ListViewScales.SelectedItems Is Nothing Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If Me.ListViewScales.SelectedItems.Count > 0 Then
                    Try
                        ' On right-click the listener items follow the first selected scale: shown
                        ' only when it uses a listener and management is allowed, while
                        ' ToolStripMenuItem2 depends on the listener alone.
                        Me.StartListenerToolStripMenuItem.Visible = CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerUseListener And Me.AllowScaleManagement
                        Me.StopListenerToolStripMenuItem.Visible = CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerUseListener And Me.AllowScaleManagement
                        Me.ToolStripMenuItem2.Visible = CType(Me.ListViewScales.SelectedItems(0).Tag, ClassScale).ListenerUseListener
                    Catch ex As Exception
                        ' Reached when the Tag is Nothing or not a ClassScale, so all three
                        ' listener items are hidden.
                        Me.StartListenerToolStripMenuItem.Visible = False
                        Me.StopListenerToolStripMenuItem.Visible = False
                        Me.ToolStripMenuItem2.Visible = False
                    End Try

                End If
            End If
        End If
    End Sub

    Private Sub ListViewScales_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewScales.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Runs on mouse down, before the context menu opens, so Add reflects the current row
            ' count: disabled at or above _MAXScales or when management is off.
            If Me.ListViewScales.Items.Count >= Me._MAXScales Or Me.AllowScaleManagement = False Then
                Me.ToolStripMenuItemAdd.Enabled = False
            Else
                Me.ToolStripMenuItemAdd.Enabled = True
            End If
        End If
    End Sub

    Public Sub ConfigureSelectedScale()

        ' Clicks the configure item in code, so the same path as the menu runs:
        ' Perform_ConfigureClick on the first selected row.
        Me.ToolStripMenuItemConfigure.PerformClick()

    End Sub


#Region " Language "

#Region " Refresh Text "

    Public Sub RefreshText()

        'ListView
        Me.UcGradientLabelAvailableScales.Caption = IIf(Me._ListViewVisibile = Me.ListViewScales.Name, CType(Me._Text_AvailableScales, String), CType(Me._Text_AvailablePrinters, String))
        Me.ColumnHeaderScale.Text = Me._Text_ListColumnScale
        Me.ColumnHeaderConnection.Text = Me._Text_ListColumnConnection
        Me.ColumnHeaderConnectionState.Text = Me._Text_ListColumnStatus
        Me.ColumnHeaderListenerState.Text = Me._Text_ListColumnListener
        Me.ColumnHeaderData.Text = Me._Text_ListColumnData
        Me.ColumnHeaderTime.Text = Me._Text_ListColumnSpeed
        Me.ColumnHeaderAdvanced.Text = Me._Text_ListColumnAdvanced

        'ContextMenuStripScales
        Me.ToolStripMenuItemAdd.Text = Me._Text_ContextMenuAddNewScale
        ' ToolStripMenuItemAddTS gets no text here; only TranslateAll and the designer set it.
        Me.ToolStripMenuItemConfigure.Text = Me._Text_ContextMenuConfigure
        Me.ToolStripMenuItemDelete.Text = Me._Text_ContextMenuDelete
        Me.ToolStripMenuItemConnect.Text = Me._Text_ContextMenuConnect
        Me.ToolStripMenuItemDisconnect.Text = Me._Text_ContextMenuDisconnect
        Me.StartListenerToolStripMenuItem.Text = Me._Text_ContextMenuStartListener
        Me.StopListenerToolStripMenuItem.Text = Me._Text_ContextMenuStopListener
        Me.ToolStripMenuItemDetails.Text = Me._Text_ContextMenuDetails


    End Sub

#End Region

#End Region

    Public Sub SetText(ByRef Value As ClassScales)
        If Not Value Is Nothing Then
            ' Copies the network status texts onto Me.Scales, while Value is only tested for
            ' Nothing; LoadScales passes Me.Scales, so there the two are the same object.
            Me.Scales.Text_LoadMessage = Me._Text_LoadMessage
            Me.Scales.Text_ConnectionScaleMessage = Me._Text_ConnectionScaleMessage
            Me.Scales.Text_DisconnectionScaleMessage = Me._Text_DisconnectionScaleMessage
            Me.Scales.Text_OnLineScaleMessage = Me._Text_OnLineScaleMessage
            Me.Scales.Text_OffLineScaleMessage = Me._Text_OffLineScaleMessage
            Me.Scales.Text_AlreadyDisconnectedScaleMessage = Me._Text_AlreadyDisconnectedScaleMessage
            Me.Scales.Text_ObjectNothingMessage = Me._Text_ObjectNothingMessage
            Me.Scales.Text_NotConnectedToScale = Me._Text_NotConnectedToScale

        End If
    End Sub

    Public Sub SetMaxScales(ByVal Value As Int16)
        ' Takes effect at the next add check, right-click and LoadScales, which passes it as the
        ' load limit; rows already listed are not removed when the limit is lowered.
        Me._MAXScales = Value
    End Sub



    ''' <summary>
    ''' Rebuilds the whole list from the saved scale files, passing _MAXScales as the load limit. A
    ''' new ClassScales replaces Scales. Because Scales is WithEvents, the handlers below now listen
    ''' to the new collection only. Scales of the previous collection are disconnected first.
    ''' </summary>
    Public Sub LoadScales(Optional ByVal _AutoConnectScales As Boolean = True)
        Dim _Item As ListViewItem = Nothing
        Dim _Scale As ClassScale = Nothing

        m_UseDebug = True

        ' -1 falls back to 255; any other value, 0 included, goes to LoadAllScales unchanged.
        If Me._MAXScales = -1 Then
            Me._MAXScales = 255
        End If

        If Not Me.Scales Is Nothing Then
            For Each _Scale In Me.Scales
                Try
                    If Not _Scale Is Nothing Then
                        _Scale.Disconnect()
                    End If
                Catch ex As Exception

                End Try
            Next
            _Scale = Nothing
        End If

        Me.Scales = New ClassScales()

        ' Texts go onto the new collection before any scale is loaded or connected.
        Me.SetText(Me.Scales)
        Me.Scales.LoadAllScales(True, Me._MAXScales)
        ' Rows are rebuilt from scratch, so every Tag and ListItem link afterwards points to
        ' objects of the new collection.
        Me.ListViewScales.Items.Clear()


        For Each _Scale In Me.Scales
            Try

                If Not _Scale Is Nothing Then
                    Dim _Desc As String = System.String.Empty


                    ' Collector links each scale to its collection; the row text is the
                    ' description, which RemoveScale and ConfigureSelectedScale also use as the
                    ' XML file name.
                    _Scale.Collector = Me.Scales
                    _Item = New ListViewItem(_Scale.Description)
                    _Item.ImageIndex = 1

                    ' The connection text depends on the mode: COM gives
                    ' 'port:baud,parity,data,stop' with stop bits cast to Int32 so a number
                    ' appears, TCP gives 'TCP:host,port' or 'TS:host,port' for touch screens, UDP
                    ' gives 'UDP:host,port'. Example: host H on port 4001 over TCP gives
                    ' 'TCP:H,4001'.
                    Select Case _Scale.CommunicationMode
                        Case ClassScale.ComunicationMode.UseCOM
                            _Desc = _Scale.COM_Port.ToString & ":" & _Scale.COM_Baudrate.ToString & "," & _Scale.COM_Parity.ToString & "," & _Scale.COM_Databits.ToString & "," & CType(_Scale.COM_StopBits, Int32).ToString
                            _Item.SubItems.Add(_Desc)
                            _Item.SubItems.Add(Me._Text_Disconnected)
                        Case ClassScale.ComunicationMode.UseTCP
                            If _Scale.IsTouchScreen Then
                                _Desc = "TS:" & _Scale.Socket_IPAddress & "," & _Scale.Socket_TCPPort
                            Else
                                _Desc = "TCP:" & _Scale.Socket_IPAddress & "," & _Scale.Socket_TCPPort
                            End If
                            _Item.SubItems.Add(_Desc)
                            _Item.SubItems.Add(Me._Text_Disconnected)
                        Case ClassScale.ComunicationMode.UseUDP
                            _Desc = "UDP:" & _Scale.Socket_IPAddress & "," & _Scale.Socket_TCPPort
                            _Item.SubItems.Add(_Desc)
                            _Item.SubItems.Add(Me._Text_Disconnected)
                        Case Else
                            _Item.SubItems.Add("")
                            _Item.SubItems.Add(Me._Text_Disconnected)
                    End Select

                    ' Five empty sub-items after description, connection and status give eight
                    ' entries, so the status, listener and data indices used by the other handlers
                    ' exist.
                    _Item.SubItems.Add("")
                    _Item.SubItems.Add("")
                    _Item.SubItems.Add("")
                    _Item.SubItems.Add("")
                    _Item.SubItems.Add("")

                    _Item.Tag = _Scale
                    ' Only this path stores the connection text on the scale; LoadScale does not.
                    _Scale.ConnectionDescription = _Desc

                    ' ListItem is set before Go so that connection events handled by
                    ' RefreshListItem can find the row.
                    _Scale.ListItem = _Item
                    If _AutoConnectScales Then
                        ' With _AutoConnectScales False rows are only built; scales then connect
                        ' through Perform_ConnectClick.
                        _Scale.Go()
                    End If

                    ' The row is added after Go; if Go throws, the Catch skips this line and that
                    ' scale gets no row, though it stays in Scales.
                    _Item = Me.ListViewScales.Items.Add(_Item)

                End If
            Catch ex As Exception

            Finally
                If Not _Item Is Nothing Then
                    _Item = Nothing
                End If
            End Try
        Next

        If Not _Scale Is Nothing Then
            _Scale = Nothing
        End If

        If Not Me.ListViewScales Is Nothing Then
            If Not Me.ListViewScales.SelectedItems Is Nothing Then
                ' When nothing is selected the first row is selected and added to _SelectedScales,
                ' and also checked when checkboxes are shown; these changes raise the selection
                ' and check handlers above as well.
                If Me.ListViewScales.SelectedItems.Count = 0 And Me.ListViewScales.Items.Count > 0 Then
                    Try
                        Me.ListViewScales.Items(0).Selected = True

                        If Me._SelectedScales Is Nothing Then
                            Me._SelectedScales = New List(Of ClassScale)
                        End If
                        If Not Me._SelectedScales.Contains(Me.ListViewScales.Items(0).Tag) Then
                            Me._SelectedScales.Add(Me.ListViewScales.Items(0).Tag)
                        End If
                        If Me.ShowCheckBoxes Then
                            Me.ListViewScales.Items(0).Checked = True
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads one file through Scales.LoadScale, builds its row as LoadScales does, optionally
    ''' connects it and returns the scale, or Nothing on any exception; it checks neither _MAXScales
    ''' nor duplicate descriptions.
    ''' </summary>
    Public Function LoadScale(ByVal ConfigurationFileName As String, Optional ByVal _AutoConnectScale As Boolean = True) As ClassScale
        Dim _Item As ListViewItem = Nothing
        Dim _Scale As ClassScale = Nothing
        Dim _NewScale As ClassScale = Nothing
        Dim _ReturnScale As ClassScale = Nothing

        ' Creates a collection when LoadScales has not run yet, which also binds the handlers to
        ' it.
        If Me.Scales Is Nothing Then
            Me.Scales = New ClassScales()
        End If

        Try

            _Scale = Me.Scales.LoadScale(ConfigurationFileName, False)

            If Not _Scale Is Nothing Then

                _Scale.Collector = Me.Scales
                _Item = New ListViewItem(_Scale.Description)
                ' Listen-only scales get icon 12 here, the icon RefreshListItem also uses for them
                ' once connected; LoadScales always starts with 1.
                If _Scale.OnlyListen Then
                    _Item.ImageIndex = 12
                Else
                    _Item.ImageIndex = 1
                End If

                Select Case _Scale.CommunicationMode
                    Case ClassScale.ComunicationMode.UseCOM
                        _Item.SubItems.Add(_Scale.COM_Port.ToString & ":" & _Scale.COM_Baudrate.ToString & "," & _Scale.COM_Parity.ToString & "," & _Scale.COM_Databits.ToString & "," & CType(_Scale.COM_StopBits, Int32).ToString)
                        _Item.SubItems.Add(Me._Text_Disconnected)
                    Case ClassScale.ComunicationMode.UseTCP
                        If _Scale.IsTouchScreen Then
                            _Item.SubItems.Add("TS:" & _Scale.Socket_IPAddress & "," & _Scale.Socket_TCPPort)
                        Else
                            _Item.SubItems.Add("TCP:" & _Scale.Socket_IPAddress & "," & _Scale.Socket_TCPPort)
                        End If

                        _Item.SubItems.Add(Me._Text_Disconnected)
                    Case ClassScale.ComunicationMode.UseUDP
                        _Item.SubItems.Add("UDP:" & _Scale.Socket_IPAddress & "," & _Scale.Socket_TCPPort)
                        _Item.SubItems.Add(Me._Text_Disconnected)
                    Case Else
                        _Item.SubItems.Add("")
                        _Item.SubItems.Add(Me._Text_Disconnected)
                End Select

                ' Four empty sub-items here against five in LoadScales, and ConnectionDescription
                ' is not set on this path.
                _Item.SubItems.Add("")
                _Item.SubItems.Add("")
                _Item.SubItems.Add("")
                _Item.SubItems.Add("")
                _Item.Tag = _Scale

                _NewScale = _Scale
                ' Kept apart from _NewScale so that clearing _NewScale in Finally does not clear
                ' the result.
                _ReturnScale = _NewScale

                _NewScale.ListItem = _Item
                If _AutoConnectScale Then
                    _NewScale.Go()
                End If
                _Item = Me.ListViewScales.Items.Add(_Item)

            End If

        Catch ex As Exception
            ' A failure in loading, in Go or in adding the row gives Nothing; when Go fails the
            ' scale has no row.
            _ReturnScale = Nothing
        Finally
            If Not _Item Is Nothing Then
                _Item = Nothing
            End If
            If Not _NewScale Is Nothing Then
                _NewScale = Nothing
            End If

        End Try

        ' DoEvents lets the new row paint and pending messages, including queued event handlers,
        ' run before the result is returned.
        System.Windows.Forms.Application.DoEvents()

        If Not _Scale Is Nothing Then
            _Scale = Nothing
        End If

        Return _ReturnScale


    End Function

    ''' <summary>
    ''' Opens the dialog for a new scale; with Value it first disconnects Value and preloads its
    ''' capacities. On OK the settings are saved under the name chosen in the dialog and reloaded
    ''' through LoadScale, which adds the row and connects the scale.
    ''' </summary>
    Public Sub ConfigureScale(ByVal Value As ClassScale, Optional ByVal IsTouchScreen As Boolean = False)
        Dim _Reloaded As Boolean = False
        Dim _frmConfiguration As FormConfiguration = Nothing
        Dim _NewScale As ClassScale = Nothing
        Dim _newClassDESerConfiguration As ClassDeSerConfiguration = Nothing

        If Not Value Is Nothing Then
            ' The scale is not reconnected here if the dialog is cancelled.
            Value.Disconnect()

        End If

        If _frmConfiguration Is Nothing Then
            _frmConfiguration = New FormConfiguration()
        End If

        ' Texts must be applied before ShowDialog; this SetText ends by calling the dialog's own
        ' SetText.
        Me.SetText(_frmConfiguration)

        _frmConfiguration.UCCommunication.IsTouchScreen = IsTouchScreen
        _frmConfiguration.IsTouchScreen = IsTouchScreen

        _frmConfiguration.ShowKeyboardOnScreen = Me._ShowKeyboardOnScreen

        'avanzato

        _frmConfiguration.PiattaformeObbligatorie = m_PiattaformeObbligatorie

        If Not Value Is Nothing Then
            _frmConfiguration.Capacities = Value.Capacities
        Else
            ' A new scale starts with five capacities named 1 to 4 and Remote, each built with
            ' zero values and Kg and g units.
            Dim _capacities As List(Of ClassCapacity)
            _capacities = New List(Of ClassCapacity)
            _capacities.Add(New ClassCapacity(False, "1", 0, ClassCapacity.eUnitaDiMisura.Kg, 0, ClassCapacity.eUnitaDiMisura.g, 0))
            _capacities.Add(New ClassCapacity(False, "2", 0, ClassCapacity.eUnitaDiMisura.Kg, 0, ClassCapacity.eUnitaDiMisura.g, 0))
            _capacities.Add(New ClassCapacity(False, "3", 0, ClassCapacity.eUnitaDiMisura.Kg, 0, ClassCapacity.eUnitaDiMisura.g, 0))
            _capacities.Add(New ClassCapacity(False, "4", 0, ClassCapacity.eUnitaDiMisura.Kg, 0, ClassCapacity.eUnitaDiMisura.g, 0))
            _capacities.Add(New ClassCapacity(False, "Remote", 0, ClassCapacity.eUnitaDiMisura.Kg, 0, ClassCapacity.eUnitaDiMisura.g, 0))
            _frmConfiguration.Capacities = _capacities
        End If

        ' Any result other than OK saves and loads nothing.
        If _frmConfiguration.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _frmConfiguration.GetGlobalConfiguration()
            ' A failed save shows the generic error yet the file is still loaded below; _Reloaded,
            ' set only on success, decides whether AddScale runs.
            If Not SaveConfiguration(_frmConfiguration.UCCommunication, _frmConfiguration.Capacities, _frmConfiguration.ConfigurationFileName) Then
                MessageBox.Show(Me._Text_GenericError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                '#################
                _Reloaded = True
            End If

            'se qualcosa sta andando storto forse la cartella non viene bene attraverso la property del form!!!
            _NewScale = LoadScale(My.Application.Info.DirectoryPath + "\Configuration\ComConfig\Scales\" + _frmConfiguration.ConfigurationFileName + ".xml")

            If _Reloaded And Not _NewScale Is Nothing Then
                _Reloaded = False
                ' AddScale receives the description read back from the saved file.
                AddScale(_NewScale, ClassScale.GetDescription(My.Application.Info.DirectoryPath + "\Configuration\ComConfig\Scales\" + _frmConfiguration.ConfigurationFileName + ".xml"))
            End If

        End If

        If Not _NewScale Is Nothing Then
            _NewScale = Nothing
        End If
        _frmConfiguration = Nothing

    End Sub

    Private Sub AddScale(ByRef NewScale As ClassScale, ByVal NewDesc As String)
        Dim ValDesc As Boolean = False
        Dim cScale As ClassScale = Nothing

        Try

            ' ScaleCollection is built from the list view rows, so the duplicate test runs against
            ' what is shown, not against Scales.
            If Not Me.ScaleCollection Is Nothing Then
                'Controlla che nella collection non sia già presente una descrizione uguale a quella che sta per aggiungere
                'se è presente allora deve reinserire una diversa descrizione!
                For Each cScale In Me.ScaleCollection
                    ' The loop does not stop at the first match; one match is enough to block the
                    ' add.
                    If cScale.Description = NewDesc Then
                        ValDesc = True
                    End If
                Next
            End If

            If ValDesc = False Then
                ' Duplicate or empty descriptions are dropped without a message.
                If Not NewScale.Description = "" Then
                    _Scales.Add(NewScale)
                End If

            End If
        Catch ex As Exception

        Finally
            If Not cScale Is Nothing Then
                cScale = Nothing
            End If
        End Try
    End Sub

    Private Sub OnGotNewScale(ByRef _Scale As ClassScale, ByVal _ConfigurationFileName As String) Handles Scales.GotNewScale
        ' The scale passed by reference is replaced with one deserialized from the file, so the
        ' collection's own variable receives it; re-raising GotNewScale by reference lets hosts
        ' replace it again.
        _Scale = New ClassDeSerConfiguration().DeSerializeConfig(_ConfigurationFileName, _Scale)
        RaiseEvent GotNewScale(_Scale, _ConfigurationFileName)
    End Sub

    Public Function SaveConfiguration(ByVal Configuration As UCCommunication, ByVal Capacities As List(Of ClassCapacity), ByVal FileName As String) As Boolean
        Dim _DeSerConfiguration As ClassDeSerConfiguration = Nothing
        Dim _Configuration As UCCommunication = Nothing
        Dim _return As Boolean = True

        Try

            _Configuration = Configuration

            _DeSerConfiguration = New ClassDeSerConfiguration(_Configuration)
            ' The description is the name as passed, before '.xml' is added. Example: 'Bench'
            ' saves to DirectoryPath\Configuration\ComConfig\Scales\Bench.xml with description
            ' 'Bench', while 'Bench.xml' writes the same file with description 'Bench.xml'.
            _DeSerConfiguration.Description = FileName
            _DeSerConfiguration.Capacities = Capacities


            'la copia della config impostata viene effettuta esternamente dalla form
            'setto il percorso in cui lo voglio salvare!
            If Not FileName.EndsWith(".xml") Then
                FileName += ".xml"
            End If
            _DeSerConfiguration.SerializeConfig(My.Application.Info.DirectoryPath + "\Configuration\ComConfig\Scales\" + FileName)

        Catch ex As Exception
            ' Any failure returns False and the exception itself is dropped.
            _return = False
        Finally

            _DeSerConfiguration = Nothing
            _Configuration = Nothing

        End Try

        Return _return

    End Function

    Public Sub RemoveScale(ByVal Item As ClassScale)
        Dim _Info As IO.FileInfo = Nothing
        Dim i As Integer

        If Item Is Nothing Then
            Exit Sub
        End If

        Try

            _Info = New IO.FileInfo(My.Application.Info.DirectoryPath + "\Configuration\ComConfig\Scales\" + Item.Description + ".xml")

            ' Everything depends on the file named after the description: when it is missing, the
            ' scale stays connected, listed and in Scales, and GotDroppedScale is not raised.
            If _Info.Exists Then
                _Info.Delete()

                ' The file is deleted first, then the scale is disconnected, removed from Scales
                ' and from the list by reference, and hosts are told last.
                Item.Disconnect()

                Me.Scales.Remove(Item)
                For i = 0 To ListViewScales.Items.Count - 1
                    If CType(ListViewScales.Items(i).Tag, ClassScale) Is Item Then
                        ListViewScales.Items(i).Remove()
                        Exit For
                    End If
                Next
                RaiseEvent GotDroppedScale(Item)
            End If
        Catch ex As Exception

        End Try

        If Not _Info Is Nothing Then
            _Info = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Edits an existing scale through its saved file. When the file exists the scale is always
    ''' taken out of Scales and the list and reloaded from disk as a new object, with the new
    ''' settings on OK and from the unchanged file on cancel; the result is that reloaded scale, or
    ''' Nothing on failure.
    ''' </summary>
    Public Function ConfigureSelectedScale(ByRef Item As ClassScale, ByVal _AutoConnectScale As Boolean) As ClassScale
        Dim _frmConfig As FormConfiguration = Nothing
        Dim _Info As IO.FileInfo = Nothing
        Dim _newClassDESerConfiguration As ClassDeSerConfiguration = Nothing
        Dim _DESerConfiguration As ClassDeSerConfiguration = Nothing
        Dim OldDesc As ClassScale = Nothing
        Dim NewScale As ClassScale = Nothing
        Dim _ReturnScale As ClassScale = Nothing

        If Item Is Nothing Then
            Return Nothing
        End If

        If Item Is Nothing Then
            Return Nothing
        End If

        Try

            ' The file is found by Item.Description, so when no file has that name the method
            ' returns Nothing and leaves Scales and the list untouched.
            _Info = New System.IO.FileInfo(My.Application.Info.DirectoryPath + "\Configuration\ComConfig\Scales\" + Item.Description + ".xml")

            If _Info.Exists Then

                'la disconnetto 
                Item.Disconnect()

                'setta come vecchio dato
                OldDesc = Item

                If _frmConfig Is Nothing Then
                    _frmConfig = New FormConfiguration(_Info.FullName)
                End If


                Me.SetText(_frmConfig)

                Try

                    _newClassDESerConfiguration = New ClassDeSerConfiguration()
                    ' The form is filled from a fresh deserialization of the file, not from Item.
                    ' If this throws, NewScale stays Nothing, reading IsTouchScreen below throws
                    ' and the outer Catch returns Nothing.
                    NewScale = _newClassDESerConfiguration.DeSerializeConfig(_Info.FullName, Nothing)

                    _frmConfig.Capacities = NewScale.Capacities

                    _frmConfig.UCCommunication.OScale = NewScale
                    _frmConfig.UCCommunication.ReloadScale()

                Catch ex As Exception

                Finally

                    'alla fine è nulla
                    _newClassDESerConfiguration = Nothing
                End Try

                ' OnConfigure is set only on this path, not in ConfigureScale; the touch-screen
                ' flag comes from the file.
                _frmConfig.OnConfigure = True
                _frmConfig.IsTouchScreen = NewScale.IsTouchScreen

                _frmConfig.ShowKeyboardOnScreen = Me._ShowKeyboardOnScreen

                'avanzata

                _frmConfig.PiattaformeObbligatorie = m_PiattaformeObbligatorie

                ' On OK the old file is deleted before anything else, so the save below writes a
                ' fresh file even under a new name; on cancel _ReturnScale marks the cancel.
                If _frmConfig.ShowDialog() = Windows.Forms.DialogResult.OK = True Then

                    'cancella il file esistente
                    _Info.Delete()
                Else
                    _ReturnScale = OldDesc
                End If

                ' Removal runs in both cases, so even a cancelled edit replaces the scale and its
                ' row with a reloaded one, added at the end of the list.
                If Not Me.Scales Is Nothing Then
                    Me.Scales.Remove(Item)
                End If
                For i As Integer = 0 To ListViewScales.Items.Count - 1
                    If CType(ListViewScales.Items(i).Tag, ClassScale) Is Item Then
                        ListViewScales.Items.Remove(ListViewScales.Items(i))
                        Exit For
                    End If
                Next


                _frmConfig.GetGlobalConfiguration()

                Dim DesC As String

                ' The dialog's file name may carry a directory and '.xml'. Example:
                ' '...\Scales\Bench.xml' gives 'Bench'; without '.xml', or with it only at index
                ' 0, the whole name becomes the description.
                If _frmConfig.ConfigurationFileName.LastIndexOf(".xml") > 0 Then
                    DesC = _frmConfig.ConfigurationFileName.Substring(0, _frmConfig.ConfigurationFileName.LastIndexOf(".xml"))
                    DesC = DesC.Substring(DesC.LastIndexOf("\") + 1)
                    Item.Description = DesC
                Else
                    Item.Description = _frmConfig.ConfigurationFileName
                End If


                ' The cancel marker skips the save; Is compares references, and OldDesc is Item
                ' itself.
                If Not _ReturnScale Is OldDesc Then
                    If Not SaveConfiguration(_frmConfig.UCCommunication, _frmConfig.Capacities, _frmConfig.ConfigurationFileName) Then
                        MessageBox.Show(Me._Text_GenericError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
                ' The reload reads the file named after the description just derived and replaces
                ' _ReturnScale, so after a cancel the caller also gets the reloaded object, not
                ' Item.
                _ReturnScale = LoadScale(My.Application.Info.DirectoryPath + "\Configuration\ComConfig\Scales\" + Item.Description + ".xml", _AutoConnectScale)

                _frmConfig = Nothing
                If Not Me.ListViewScales Is Nothing Then
                    If Not Me.ListViewScales.SelectedItems Is Nothing Then
                        ' Same first-row selection as at the end of LoadScales, applied when the
                        ' removal left nothing selected.
                        If Me.ListViewScales.SelectedItems.Count = 0 And Me.ListViewScales.Items.Count > 0 Then
                            Try
                                Me.ListViewScales.Items(0).Selected = True

                                If Me._SelectedScales Is Nothing Then
                                    Me._SelectedScales = New List(Of ClassScale)
                                End If
                                If Not Me._SelectedScales.Contains(Me.ListViewScales.Items(0).Tag) Then
                                    Me._SelectedScales.Add(Me.ListViewScales.Items(0).Tag)
                                End If
                                If Me.ShowCheckBoxes Then
                                    Me.ListViewScales.Items(0).Checked = True
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    End If


                End If
            End If

        Catch ex As Exception

            ' Any exception yields Nothing, even when the scale was already removed from the list.
            _ReturnScale = Nothing

        Finally
            If Not _Info Is Nothing Then
                _Info = Nothing
            End If
            If Not _frmConfig Is Nothing Then
                _frmConfig = Nothing
            End If
            If Not _newClassDESerConfiguration Is Nothing Then
                _newClassDESerConfiguration = Nothing
            End If
            If Not _DESerConfiguration Is Nothing Then
                _DESerConfiguration = Nothing
            End If
        End Try

        Return _ReturnScale
    End Function

    ''' <summary>
    ''' Copies every stored text onto the dialog, its UCCommunication control and the platform
    ''' labels, then calls the dialog's SetText last so it applies them all.
    ''' </summary>
    Public Sub SetText(ByRef Value As FormConfiguration)
        If Not Value Is Nothing Then
            Value.Text_Address485 = Me._Text_Address485
            Value.Text_UseKernelAPI = Me._Text_UseKernelAPI
            Value.Text_AdvancedSettings = Me._Text_AdvancedSettings
            Value.Text_ReceivingSuffix = Me._Text_ReceivingSuffix
            Value.Text_TransmissionSuffix = Me._Text_TransmissionSuffix
            Value.Text_AdvantageTabPage = Me._Text_AdvantageTabPage
            Value.Text_TimerRequest = Me._Text_TimerRequest
            Value.Text_UnitaDiMisura = Me._Text_UnitaDiMisura
            Value.Text_TimerRequest = Me._Text_TimerRequest
            Value.Text_CommunicationModeSelection = Me._Text_CommunicationModeSelection
            Value.Text_COMCommunicationMode = Me._Text_COMCommunicationMode
            Value.Text_TCPCommunicationMode = Me._Text_TCPCommunicationMode
            Value.Text_BasicTabPage = Me._Text_BasicTabPage
            Value.Text_SerialPortConfiguration = Me._Text_SerialPortConfiguration
            Value.Text_Baudrate = Me._Text_Baudrate
            Value.Text_Databit = Me._Text_Databit
            Value.Text_Parity = Me._Text_Parity
            Value.Text_SerialPort = Me._Text_SerialPort
            Value.Text_Stopbit = Me._Text_Stopbit
            Value.Text_COMTabPage = Me._Text_COMTabPage

            Value.Text_ServerSettings = Me._Text_ServerSettings
            Value.Text_SelectLocalAddress = Me._Text_SelectLocalAddress
            Value.Text_SelectLocalPort = Me._Text_SelectLocalPort
            Value.Text_MaxPendingConnectionQueueLenght = Me._Text_MaxPendingConnectionQueueLenght

            Value.Text_ServerTabPage = Me._Text_ServerTabPage


            Value.Text_NetworkConfiguration = Me._Text_NetworkConfiguration
            Value.Text_IPAddress = Me._Text_IPAddress
            Value.Text_Port = Me._Text_Port
            Value.Text_IPAddress = Me._Text_IPAddress
            Value.Text_Port = Me._Text_Port
            Value.Text_TestConnection = Me._Text_TestConnection
            Value.Text_TCPTabPage = Me._Text_TCPTabPage

            Value.Text_UseProxyServer = Me._Text_UseProxyServer
            Value.Text_ListenMode = Me._Text_ListenMode
            Value.Text_CheckListenMode = Me._Text_CheckListenMode
            Value.Text_UseKeepAliveCommand = Me._Text_UseKeepAlive

            Value.Text_Metrical = Me._Text_Metrical
            Value.Text_Extra = Me._Text_Extra
            Value.Text_Alibi = Me._Text_Alibi
            Value.Text_Approved = Me._Text_Approved
            Value.TextFormConfiguration = Me._TextFormConfiguration
            Value.TextScaleConfiguration = Me._TextScaleConfiguration
            Value.TextScaleDescription = Me._TextScaleDescription
            Value.TextTabScaleConfiguration = Me._TextTabScaleConfiguration
            Value.TextTabMetricalInfo = Me._TextTabMetricalInfo
            Value.DescriptionErrorMessage = Me._ErrorDescriptionMessage

            Value.UCCommunication.Text_Description = Me._Text_CommunicationConfiguration
            Value.UCCommunication.PageBasicSettings_Text = Me._Text_BasicTabPage
            Value.UCCommunication.PageBasicSettings_Description = Me._Text_CommunicationModeSelection
            Value.UCCommunication.PageBasicSettings_RadioCOM_Text = Me._Text_COMCommunicationMode
            Value.UCCommunication.PageBasicSettings_RadioTCP_Text = Me._Text_TCPCommunicationMode
            Value.UCCommunication.PageAdvancedSettings_CheckAPI_Text = Me._Text_UseKernelAPI

            Value.UCCommunication.PageCOMSettings_Description = Me._Text_SerialPortConfiguration
            Value.UCCommunication.PageCOMSettings_DropDownSerial_Text = Me._Text_SerialPort
            Value.UCCommunication.PageCOMSettings_DropDownBaud_Text = Me._Text_Baudrate
            Value.UCCommunication.PageCOMSettings_DropDownParity_Text = Me._Text_Parity
            Value.UCCommunication.PageCOMSettings_DropDownDataBits_Text = Me._Text_Databit
            Value.UCCommunication.PageCOMSettings_DropDownStopBits_Text = Me._Text_Stopbit


            Value.UCCommunication.PageTCPSettings_Description = Me._Text_NetworkConfiguration
            Value.UCCommunication.PageTCPSettings_IPAddress_Text = Me._Text_IPAddress
            Value.UCCommunication.PageTCPSettings_UseProxy_Text = Me._Text_UseProxyServer
            Value.UCCommunication.PageTCPSettings_ProxyIPAddress_Text = Me._Text_IPAddress
            Value.UCCommunication.PageTCPSettings_ProxyIPPort_Text = Me._Text_Port
            Value.UCCommunication.PageTCPSettings_TestConnection_Text = Me._Text_TestConnection

            Value.UCCommunication.PageAdvancedSettings_Text = Me._Text_AdvancedSettings
            Value.UCCommunication.PageAdvancedSettings_Description = Me._Text_AdvantageTabPage
            Value.UCCommunication.PageAdvancedSettings_485_Text = Me._Text_Address485
            Value.UCCommunication.PageAdvancedSettings_TXSuffix_Text = Me._Text_TransmissionSuffix
            Value.UCCommunication.PageAdvancedSettings_RXSuffix_Text = Me._Text_ReceivingSuffix
            Value.UCCommunication.PageAdvancedSettings_Timer_Text = Me._Text_TimerRequest

            Value.UCCommunication.PageServerSettings_Text = Me._Text_ServerTabPage
            Value.UCCommunication.PageServerSettings_Text_EnableServer = Me._Text_EnableServer
            Value.UCCommunication.PageServerSettings_Description = Me._Text_ServerSettings
            Value.UCCommunication.PageServerSettings_IPAddressListText = Me._Text_SelectLocalAddress
            Value.UCCommunication.PageServerSettings_LocalPort = Me._Text_SelectLocalPort
            Value.UCCommunication.PageServerSettings_MaxPendingConnectionText = Me._Text_MaxPendingConnectionQueueLenght


            Value.PlatformErrorMessage = Me._Text_Platform_Error_Message
            ' The platform caption is looked up in the selected language with 'Platform' as
            ' default, not taken from _Text_Platform.
            Value.Platform_Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0020", "Platform")
            Value.Platform_Capacity_Text = Me._Text_Platform_Capacity
            Value.Platform_Division_Text = Me._Text_Platform_Division
            Value.Platform_Decimals_Text = Me._Text_Platform_Decimals

            Value.TextDescriptionExists = Me._TextDescriptionExists

            Value.Text_Automatic_Search = Me._Text_Automatic_Search
            Value.Text_UdpNetwork_Scale = Me._Text_UdpNetwork_Scales
            Value.Text_CheckSum = Me._Text_CheckSum

            Value.Text_Reciving_Prefix = Me._Text_Reciving_Prefix
            Value.Text_TransmissionPrefix = Me._Text_TransmissionPrefix
            Value.Text_CommandTimeout = Me._Text_CommandTimeout
            Value.Text_ExperMode_Title = Me._Text_ExperMode_Title
            Value.Text_Expert_Mode = Me._Text_Expert_Mode

            Value.Text_LogSettings = Me._Text_LogSettings
            Value.Text_Enable_Log = Me._Text_Enable_Log

            Value.Text_OKButton = Me._Text_OKButton
            Value.DescriptionErrorMessage = Me._Text_DescriptionErrorMessage
            Value.Text_Remote = Me._Text_Remote

            Value.SetText()

        End If
    End Sub

    ''' <summary>
    ''' Maps a state to the row's icon and status sub-item through the scale's ListItem: connected
    ''' gives 12 for listen-only scales and 1 otherwise, disconnected 0, timeout 2 with the fixed
    ''' word Timeout, no parser 14, no display 15. Errors such as a scale without ListItem are
    ''' swallowed.
    ''' </summary>
    Private Sub RefreshListItem(ByVal Item As ClassScale, ByVal Value As _Mode)
        If (Item.IsTouchScreen) Then
            ' Touch-screen scales are skipped, so their rows never change through events.
            Exit Sub
        End If
        If Not Item Is Nothing Then
            Select Case Value
                Case _Mode._Connected
                    Try
                        If Item.OnlyListen Then
                            Item.ListItem.ImageIndex = 12
                        Else
                            Item.ListItem.ImageIndex = 1
                        End If

                        If Item.ListItem.SubItems.Count >= 2 Then Item.ListItem.SubItems(2).Text = Me._Text_ConnectionScaleMessage
                    Catch ex As Exception

                    End Try

                Case _Mode._Disconnected
                    Try
                        Item.ListItem.ImageIndex = 0
                        If Item.ListItem.SubItems.Count >= 2 Then Item.ListItem.SubItems(2).Text = Me._Text_Disconnected
                    Catch ex As Exception

                    End Try

                Case _Mode._TimeOut
                    Try
                        Item.ListItem.ImageIndex = 2
                        If Item.ListItem.SubItems.Count >= 2 Then Item.ListItem.SubItems(2).Text = "Timeout"
                    Catch ex As Exception

                    End Try

                Case _Mode._NoParser
                    Try
                        Item.ListItem.ImageIndex = 14
                    Catch ex As Exception

                    End Try

                Case _Mode._Nodisplay
                    Try
                        ' After this, Scales_GotScaleData stops refreshing and forwarding data for
                        ' every scale, since nothing in this class sets Mode back.
                        Me.Mode = _Mode._Nodisplay
                        Item.ListItem.ImageIndex = 15
                    Catch ex As Exception

                    End Try

            End Select
        End If

    End Sub

    ''' <summary>
    ''' Disconnects every listed scale, removes its row and disables the list; the scales stay in
    ''' Scales, and Enable only re-enables the list, so rows come back only through LoadScales or
    ''' LoadScale.
    ''' </summary>
    Public Sub Disable()
        Dim _item As ListViewItem


        If Not Me.ListViewScales Is Nothing Then

            For Each _item In Me.ListViewScales.Items
                If Not _item Is Nothing Then
                    If Not CType(_item.Tag, ClassScale) Is Nothing Then
                        CType(_item.Tag, ClassScale).Disconnect()
                    End If
                    _item.Remove()
                End If
            Next

            Me.ListViewScales.Enabled = False

        End If
    End Sub

    Public Sub Enable()
        Me.ListViewScales.Enabled = True
    End Sub

    Public Sub HideDataColumn()
        Try
            If Not Me.ListViewScales Is Nothing Then
                If Me.ListViewScales.Columns.Count >= 5 Then
                    ' Width 0 hides the Data column, index 4; the sub-items in each row stay in
                    ' place.
                    Me.ListViewScales.Columns(4).Width = 0
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub HideAdvancedColumn()
        Try
            If Not Me.ListViewScales Is Nothing Then
                If Me.ListViewScales.Columns.Count >= 6 Then
                    ' Index 6 is the Advanced column.
                    Me.ListViewScales.Columns(6).Width = 0
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " Language "

    Public Sub TranslateAll()


        If Not LanguageInterface.ModuleLanguage.Languages Is Nothing Then
            If Not LanguageInterface.ModuleLanguage.Languages.SelectedLanguage Is Nothing Then

                With LanguageInterface.ModuleLanguage.Languages.SelectedLanguage
                    ' Runs only when a language is selected. CercaControlli translates the child
                    ' controls first, then columns and menu items are set from language keys with
                    ' English defaults, overriding what RefreshText wrote; a later RefreshText
                    ' writes the stored texts back.
                    .CercaControlli(Me)

                    'ListView
                    Me.ColumnHeaderScale.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0002", "Scale")
                    Me.ColumnHeaderConnection.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0003", "Connection")
                    Me.ColumnHeaderConnectionState.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0004", "State")
                    Me.ColumnHeaderListenerState.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0005", "Listen")
                    Me.ColumnHeaderData.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0006", "Data")
                    Me.ColumnHeaderTime.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0007", "Speed")
                    Me.ColumnHeaderAdvanced.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0008", "Advanced")

                    Me.ToolStripMenuItemAdd.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0058", "Add New scales")
                    ' Unlike RefreshText, this also sets the add touch-screen item.
                    Me.ToolStripMenuItemAddTS.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0059", "Add new touch screen")
                    Me.ToolStripMenuItemConfigure.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0060", "configure")
                    Me.ToolStripMenuItemDelete.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0061", "Delete")
                    Me.ToolStripMenuItemConnect.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0062", "Connect")
                    Me.ToolStripMenuItemDisconnect.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0063", "Disconnect")
                    Me.StartListenerToolStripMenuItem.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0064", "Start Listen")
                    Me.StopListenerToolStripMenuItem.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0065", "Stop Listen")
                    Me.ToolStripMenuItemDetails.Text = LanguageInterface.ModuleLanguage.Languages.SelectedLanguage.GetValue("CMM0066", "Details")

                End With

            End If
        End If


    End Sub

#End Region

#Region " Bilance "

    Private Sub Scales_GotScaleData(ByVal Item As CommunicationInterface.ClassScale, ByVal CommandName As String, ByVal Value As String, ByVal XMLValueArray() As String, ByVal Parser As ClassParser) Handles Scales.GotScaleData
        ' Data reaches hosts only while Mode is not _Nodisplay, and each packet also marks the row
        ' connected; both branches raise the same event, so the array length changes nothing.
        If Not Me.Mode = _Mode._Nodisplay Then
            RefreshListItem(Item, _Mode._Connected)

            If XMLValueArray.Length >= 1 Then
                RaiseEvent GotScaleData(Item, CommandName, Value, XMLValueArray, Parser)
            Else
                RaiseEvent GotScaleData(Item, CommandName, Value, XMLValueArray, Parser)
            End If

        End If
    End Sub

    Private Sub Scales_GotConnection(ByVal Scale As CommunicationInterface.ClassScale) Handles Scales.GotConnection
        ' Each handler updates the row first and then re-raises, so hosts see the row already
        ' updated.
        RefreshListItem(Scale, _Mode._Connected)
        RaiseEvent GotConnection(Scale)
    End Sub

    Private Sub Scales_GotConnectionError(ByVal Scale As CommunicationInterface.ClassScale, ByVal ErrorMessage As String) Handles Scales.GotConnectionError
        RefreshListItem(Scale, _Mode._Disconnected)
        RaiseEvent GotConnectionError(Scale, ErrorMessage)
    End Sub

    Private Sub Scales_GotDisconnection(ByVal Scale As CommunicationInterface.ClassScale) Handles Scales.GotDisconnection
        RefreshListItem(Scale, _Mode._Disconnected)
        RaiseEvent GotDisconnection(Scale)
    End Sub

    Private Sub Scales_GotDisconnectionError(ByVal Scale As CommunicationInterface.ClassScale, ByVal ErrorMessage As String) Handles Scales.GotDisconnectionError
        ' A failed disconnection shows the row as connected.
        RefreshListItem(Scale, _Mode._Connected)
        RaiseEvent GotDisconnectionError(Scale, ErrorMessage)
    End Sub

    Private Sub Scales_GotNoAnswer(ByVal Scale As CommunicationInterface.ClassScale) Handles Scales.GotNoAnswer
        ' No answer, parser found and listener on and off are passed on without changing the row;
        ' the listener column is written only by the menu handlers.
        RaiseEvent GotNoAnswer(Scale)
    End Sub

    Private Sub Scales_GotParser(ByVal Scale As CommunicationInterface.ClassScale) Handles Scales.GotParser
        RaiseEvent GotParser(Scale)
    End Sub

    Private Sub Scales_GotParserError(ByVal Scale As CommunicationInterface.ClassScale) Handles Scales.GotParserError
        ' A parser error changes only the icon, to 14, leaving the status text as it was.
        RefreshListItem(Scale, _Mode._NoParser)
        RaiseEvent GotParserError(Scale)
    End Sub

    Private Sub Scales_GotTimeout(ByVal Scale As CommunicationInterface.ClassScale, ByVal command As String) Handles Scales.GotTimeout
        ' Timeout sets icon 2 and the untranslated word Timeout before hosts are told.
        RefreshListItem(Scale, _Mode._TimeOut)
        RaiseEvent GotTimeout(Scale, command)
    End Sub

    Private Sub Scales_ListenerOffLine(ByVal Scale As CommunicationInterface.ClassScale) Handles Scales.ListenerOffLine
        RaiseEvent GotListenerOffLine(Scale)
    End Sub

    Private Sub Scales_ListenerOnLine(ByVal Scale As CommunicationInterface.ClassScale) Handles Scales.ListenerOnLine
        RaiseEvent GotListenerOnLine(Scale)
    End Sub

#End Region

    Private Sub UCScales_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The add touch-screen item follows TouchScreenCompatible as set before the control loads.
        Me.ToolStripMenuItemAddTS.Visible = _TouchScreenCompatible
    End Sub

    ''' <summary>
    ''' Aggiunge oppure modifica una bilancia
    ''' </summary>
    Private Sub ListViewScales_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListViewScales.MouseDoubleClick
        ' Exactly one selected row opens its configuration; no selection or several rows try to
        ' add a new scale below the limit, through PerformClick so GotStartAddingNewScale is still
        ' raised.
        If ListViewScales.SelectedIndices.Count = 1 Then
            ToolStripMenuItemConfigure.PerformClick()
        Else
            If ListViewScales.Items.Count < _MAXScales Then
                ToolStripMenuItemAdd.PerformClick()
            End If
        End If


    End Sub


#Region " Events "

    ' Questo evento rappresenta l'arrivo di un dato da una qualsiasi bilancia
    Public Event GotScaleData(ByVal Item As CommunicationInterface.ClassScale, ByVal CommandName As String, ByVal Value As String, ByVal XMLValue() As String, ByVal Parser As ClassParser)

    ' Questo evento si scatena al termine della connessione
    Public Event GotConnection(ByVal Scale As CommunicationInterface.ClassScale)

    ' Questo evento si scatena quando si verifica un errore in connessuine
    Public Event GotConnectionError(ByVal Scale As CommunicationInterface.ClassScale, ByVal ErrorMessage As String)

    ' Questo evento si scatena al termine della disconnessione
    Public Event GotDisconnection(ByVal Scale As CommunicationInterface.ClassScale)

    ' Questo evento si scatena quando si verifica un errore in disconnessuine
    Public Event GotDisconnectionError(ByVal Scale As CommunicationInterface.ClassScale, ByVal ErrorMessage As String)

    ' Questo evento si scatena quando si verificano risposte incorrette o errate dopo l'invio di un comando
    Public Event GotTimeout(ByVal Scale As CommunicationInterface.ClassScale, ByVal command As String)

    ' Questo evento si scatena quando la bil non risponde
    Public Event GotNoAnswer(ByVal Scale As CommunicationInterface.ClassScale)

    ' Questo evento viene scatenatlo in caso di connessione in lettura automatica
    Public Event GotListenerOnLine(ByVal Scale As CommunicationInterface.ClassScale)

    ' QUesto evento viene scatenato quando la comunicazione in modala` listen viene interrotta per problemi di connessione 
    Public Event GotListenerOffLine(ByVal Scale As CommunicationInterface.ClassScale)

    Public Event GotParser(ByVal Scale As CommunicationInterface.ClassScale)
    Public Event GotParserError(ByVal Scale As CommunicationInterface.ClassScale)

    ''' <summary>
    ''' Raised only from the single-select branch of the selection handler, when a new row becomes
    ''' selected.
    ''' </summary>
    Public Event GotChangeScale()

    ''' <summary>
    ''' ByRef: handlers may replace the scale, and the replacement flows back through OnGotNewScale
    ''' to the collection.
    ''' </summary>
    Public Event GotNewScale(ByRef Scale As ClassScale, ByVal ConfigurationFileName As String)
    ''' <summary>
    ''' Raised by Perform_ConfigureClick after the scale is disconnected but before it is removed
    ''' and reloaded.
    ''' </summary>
    Public Event GotStartConfigureScale(ByVal Scale As ClassScale)
    Public Event GotConfiguredScale(ByRef Scale As ClassScale)
    ''' <summary>
    ''' Raised by RemoveScale only after the file was deleted and the row removed.
    ''' </summary>
    Public Event GotDroppedScale(ByVal Scale As ClassScale)
    Public Event GotDataRefresh()
    ''' <summary>
    ''' Setting Cancel to True stops Perform_AddScaleClick from opening the dialog.
    ''' </summary>
    Public Event GotStartAddingNewScale(ByRef Cancel As Boolean)
#End Region

    Public ReadOnly Property ScaleCollection() As List(Of ClassScale)
        Get
            Dim it As System.Windows.Forms.ListViewItem = Nothing
            Dim _CollSc As List(Of ClassScale) = Nothing

            Try
                ' Builds a new list on every read from the rows' Tags, in row order, skipping rows
                ' without a scale; it follows the list view, not Scales. If a Tag is not a
                ' ClassScale the cast throws and the list built so far is returned.
                _CollSc = New List(Of ClassScale)

                For Each it In Me.ListViewScales.Items
                    If Not it Is Nothing Then
                        If Not CType(it.Tag, ClassScale) Is Nothing Then
                            _CollSc.Add(CType(it.Tag, ClassScale))
                        End If

                    End If

                Next
            Catch ex As Exception

            End Try

            Return _CollSc

        End Get
    End Property

End Class
