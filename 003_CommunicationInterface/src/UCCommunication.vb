' Declares the controls and private state of a UserControl that gathers communication settings.
' These cover a serial port (port, baud, parity, data and stop bits), a TCP or UDP endpoint with
' an optional proxy, a local listening server, and framing options such as prefixes, suffixes, a
' checksum and a command with length and timeout. The partial class is marked DesignerGenerated,
' so the Windows Forms designer lays out its WithEvents control fields, while the underscore
' fields hold the values those controls edit. Three public events let a host subscribe to outcomes
' and to text box selection.
Imports System.ComponentModel
Imports lngintrfc.ApexPrintLog
Imports System.IO.Ports
Imports System.Xml.Serialization
Imports System.Net
Imports System.Net.Sockets
Imports lngintrfc.ServiceTools

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UCCommunication
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, when disposing is True, and not
        ' on the finalizer path; a control whose designer never created a container skips this
        ' step.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case, so the control's handle and child controls are freed
        ' even when no component container exists.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses, and Friend makes
    ''' them reachable from the rest of the assembly.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPageBase As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelCOM As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonTestCOM As System.Windows.Forms.Button
    Friend WithEvents ComboBoxStop As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxParity As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxData As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxPorts As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxBaud As System.Windows.Forms.ComboBox
    Friend WithEvents UcGradientLabelSerialConfiguration As UCGradientLabel
    Friend WithEvents PanelTCP As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TextBoxProxyAddress As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAddress As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxProxyPort As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPort As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents UcGradientLabelNetworkConfiguration As UCGradientLabel
    Friend WithEvents ButtonTest As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents RadioButtonTCP As System.Windows.Forms.RadioButton
    Friend WithEvents UcGradientLabelCommunicationMode As UCGradientLabel
    Friend WithEvents TabPageAdvanced As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents CheckBoxAPI As System.Windows.Forms.CheckBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox485 As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDownTimer As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTSuffix As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRSuffix As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UcGradientLabelAdvanced As UCGradientLabel
    Friend WithEvents UcGradientLabelListenMode As UCGradientLabel
    Friend WithEvents CheckBoxlistenMode As System.Windows.Forms.CheckBox
    Friend WithEvents UcGradientLabelExpertMode As UCGradientLabel
    Friend WithEvents CheckBoxExpertMode As System.Windows.Forms.CheckBox
    Friend WithEvents LabelParserFile As System.Windows.Forms.Label
    Friend WithEvents TextBoxParserFile As System.Windows.Forms.TextBox
    Friend WithEvents LabelCommunicationCommand As System.Windows.Forms.Label
    Friend WithEvents TextBoxCommunicationCommand As System.Windows.Forms.TextBox
    Friend WithEvents LabelCommandLenght As System.Windows.Forms.Label
    Friend WithEvents LabelCommunicationCommandTimeout As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownCommunicationCommandTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDownCommandLenght As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPageServer As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NumericUpDownConnections As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBoxEnableSocketServer As System.Windows.Forms.CheckBox
    Friend WithEvents LabelMaxConnection As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ComboBoxAddressList As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents UcGradientLabelServerSettings As UCGradientLabel
    Friend WithEvents ButtonAutoDetect As System.Windows.Forms.Button
    Friend WithEvents UcGradientLabelLog As UCGradientLabel
    Friend WithEvents CheckBoxEnableLog As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButtonUDP As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonCOM As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxTPrefix As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxRPrefix As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxCheckSum As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepAliveCommand As System.Windows.Forms.CheckBox
    Friend WithEvents LabelConnectionTimeout As System.Windows.Forms.Label
    Friend WithEvents NumericUpDownConnectionTimeout As System.Windows.Forms.NumericUpDown

#Region "OnScreen Keyboard Values"
    ''' <summary>
    ''' Each editable text box has its own keyboard location, and the TCP address and port share one
    ''' size; as structure fields they start at Point (0,0) and an empty Size until assigned.
    ''' </summary>
    Dim TXT_TCP_IP_KEYBOARD_LOCATION As Point
    Dim TXT_TCP_PORT_KEYBOARD_LOCATION As Point
    Dim TXT_TCP_KEYBOARD_SIZE As Size
    Dim TXT_485_KEYBOARD_LOCATION As Point
    Dim TXT_TIMER_KEYBOARD_LOCATION As Point
    Dim TXT_PARSERFILE_KEYBOARD_LOCATION As Point
    Dim TXT_COMMUNICATION_COMMAND_KEYBOARD_LOCATION As Point
    Dim TXT_COMMAND_TIMEOUT_KEYBOARD_LOCATION As Point
    Dim TXT_COMMAND_LENGHT_KEYBOARD_LOCATION As Point

    Dim TXT_485_KEYBOARD_SIZE As Size
    Dim TXT_TIMER_KEYBOARD_SIZE As Size
    Dim TXT_PARSERFILE_KEYBOARD_SIZE As Size
    Dim TXT_COMMUNICATION_COMMAND_KEYBOARD_SIZE As Size
    Dim TXT_COMMAND_TIMEOUT_KEYBOARD_SIZE As Size
    Dim TXT_COMMAND_LENGHT_KEYBOARD_SIZE As Size

    ''' <summary>
    ''' As a Boolean field this starts False, as does _IsTouchScreen.
    ''' </summary>
    Dim _ShowKeyboardOnScreen As Boolean

#End Region

    ''' <summary>
    ''' ClassScale also defines the ComunicationMode enum that types _Mode.
    ''' </summary>
    Dim _Scale As ClassScale
#Region "Const Data"
    ''' <summary>
    ''' Framing strings and the timer interval are grouped here, apart from the connection fields
    ''' below.
    ''' </summary>
    Dim _Address485 As String

    Dim _SendingSuffix As String

    Dim _ReceivingSuffix As String

    Dim _SendingPrefix As String

    Dim _ReceivingPrefix As String

    Dim _TimerInterval As Integer

    Dim _OnlyListen As Boolean

#End Region

    Dim _Port As String
    ''' <summary>
    ''' _Parity uses the System.IO.Ports Parity enum, while stop bits are held as an Integer rather
    ''' than the StopBits enum, so any use with a SerialPort needs a conversion.
    ''' </summary>
    Dim _Parity As Parity
    Dim _Baudrate As Integer
    Dim _Databits As Integer
    Dim _Stopbits As Integer
    Dim _UseAPI As Boolean

    Dim _IPAddress As String
    ''' <summary>
    ''' Remote and proxy ports are kept as strings, as typed into their text boxes, so they must be
    ''' parsed before they can form a socket endpoint; the local listener port is already an
    ''' Integer.
    ''' </summary>
    Dim _TCPPort As String
    Dim _UseProxy As Boolean
    Dim _ProxyAddress As String
    Dim _ProxyPort As String

    Dim _LocalIPAddress As String
    Dim _LocalTCPPort As Integer
    ''' <summary>
    ''' Backlog size for the local listener, which sits alongside _LocalIPAddress, _LocalTCPPort and
    ''' the _UseListener switch.
    ''' </summary>
    Dim _MaxPendingConnectionQueue As Integer
    Dim _UseListener As Boolean

    Dim _Mode As ClassScale.ComunicationMode

    ''' <summary>
    ''' A DialogResult field starts as DialogResult.None until code assigns it.
    ''' </summary>
    Dim _result As DialogResult
    ''' <summary>
    ''' This array stays Nothing until filled, so code that reads it, for example to populate
    ''' ComboBoxAddressList, must handle the unset case.
    ''' </summary>
    Dim _LocalIPAddressList() As System.Net.IPAddress

    ''' <summary>
    ''' A path string for a configuration file; System.Xml.Serialization is imported for writing and
    ''' reading such data.
    ''' </summary>
    Dim _SerializableConfigurationFilePath As String

    Dim _ExpertMode As Boolean

    Dim _ParserXMLFile As String
    Dim _CommunicationCommand As String
    ''' <summary>
    ''' Command length and timeout are stored as strings, even though NumericUpDown controls edit
    ''' them, so numeric use requires parsing.
    ''' </summary>
    Dim _CommunicationCommandLenght As String
    Dim _CommunicationCommandTimeout As String
    ''' <summary>
    ''' Unlike the command timeout, the connection timeout is held as an Integer.
    ''' </summary>
    Dim _ConnectionTimeout As Integer

    Dim _Checksum As Boolean

    Dim _UseKeepAliveCommand As Boolean

    Dim _EnableLog As Boolean

    ''' <summary>
    ''' Handler delegate types come from elsewhere in the assembly; subscribers attach with
    ''' AddHandler or Handles.
    ''' </summary>
    Public Event GotSuccess As GotSuccessEventHandler
    Public Event GotInsuccess As GotInsuccessEventHandler
    ''' <summary>
    ''' Lets a host react when one of the input text boxes is selected.
    ''' </summary>
    Public Event TextBox_Selected As TextBox_SelectedEventHandler

    Dim _IsTouchScreen As Boolean

End Class
