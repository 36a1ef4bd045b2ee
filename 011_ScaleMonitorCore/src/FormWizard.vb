' Wizard form that collects a scale setup step by step: language, serial (COM) or TCP/IP
' connection settings, whether the PC or the scale drives operation (by time interval or by keys),
' and how readings are saved or printed (file, database, printer). This partial class declares the
' WithEvents controls, so that event handlers can bind to them with Handles clauses. It also holds
' the private state those steps fill in: connection parameters, wizard and operating-mode enums,
' the save path, the scale object and a list of serial ports. The constructor calls
' InitializeComponent, and Dispose releases the components container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormWizard
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures MyBase.Dispose runs even if disposing the components container
        ' throws, so the form's own handles are still released.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched. components stays Nothing if no component needing a container was
            ' added.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passing disposing through lets Form release its window handle and child controls on
            ' both the explicit and the finalizer paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents UcTitolo As CommunicationInterface.UCGradientLabel
    Friend WithEvents UcStep As CommunicationInterface.UCGradientLabel
    Friend WithEvents UcBar As CommunicationInterface.UCGradientLabel
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents pnlLingua As System.Windows.Forms.Panel
    Friend WithEvents ddlLingua As System.Windows.Forms.ComboBox
    Friend WithEvents lblLingua As System.Windows.Forms.Label
    Friend WithEvents pnlBilancia As System.Windows.Forms.Panel
    Friend WithEvents btnRicercaManuale As System.Windows.Forms.Button
    Friend WithEvents btnRicercaAutomatica As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbTCPIP As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCOM As System.Windows.Forms.RadioButton
    Friend WithEvents btnTestConnessione As System.Windows.Forms.Button
    Friend WithEvents lblIP As System.Windows.Forms.Label
    Friend WithEvents txtPorta As System.Windows.Forms.TextBox
    Friend WithEvents txtIP As System.Windows.Forms.TextBox
    Friend WithEvents lblPorta As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlCOM As System.Windows.Forms.ComboBox
    Friend WithEvents ddlCOMBitStop As System.Windows.Forms.ComboBox
    Friend WithEvents ddlCOMBitDato As System.Windows.Forms.ComboBox
    Friend WithEvents ddlCOMParita As System.Windows.Forms.ComboBox
    Friend WithEvents ddlCOMBaudrade As System.Windows.Forms.ComboBox
    Friend WithEvents pnlFunzionamento As System.Windows.Forms.Panel
    Friend WithEvents rdbFunzionamentoPC As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFunzionamentoBilancia As System.Windows.Forms.RadioButton
    Friend WithEvents pnlSalvataggio As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSalvataggioFile As System.Windows.Forms.CheckBox
    Friend WithEvents ddlTipoFileSalvataggio As System.Windows.Forms.ComboBox
    Friend WithEvents lblPathFile As System.Windows.Forms.Label
    Friend WithEvents rdbSalvataggioFileSelezionato As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSalvataggioFileAutomatico As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSelezionaPathSalvataggio As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlFunzionamentoDaPc As System.Windows.Forms.Panel
    Friend WithEvents rdbTempoPC As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFineTempo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtInizioTempo As System.Windows.Forms.MaskedTextBox
    Friend WithEvents nboxMillisecondi As System.Windows.Forms.NumericUpDown
    Friend WithEvents nboxSecondi As System.Windows.Forms.NumericUpDown
    Friend WithEvents nboxMinuti As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents rdbMillisecondiTempo As System.Windows.Forms.RadioButton
    Friend WithEvents chkGiornalieroTempo As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rdbSecondiTempo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbMinutiTempo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbTastiPC As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ddlTastiRichiesta2 As System.Windows.Forms.ComboBox
    Friend WithEvents ddlTastiRichiesta As System.Windows.Forms.ComboBox
    Friend WithEvents lblDaBilancia As System.Windows.Forms.Label
    Friend WithEvents lblSeparatore As System.Windows.Forms.Label
    Friend WithEvents chkPID As System.Windows.Forms.CheckBox
    Friend WithEvents ddlSeparatore As System.Windows.Forms.ComboBox
    Friend WithEvents btnAdvance As System.Windows.Forms.Button
    Friend WithEvents chkDbSave As System.Windows.Forms.CheckBox
    Friend WithEvents chk485 As System.Windows.Forms.CheckBox
    Friend WithEvents txt485 As System.Windows.Forms.TextBox
    Friend WithEvents chkSalvataggioFileSeparati As System.Windows.Forms.CheckBox
    Friend WithEvents chkStampa As System.Windows.Forms.CheckBox
    Friend WithEvents ddlStampanti As System.Windows.Forms.ComboBox
    Friend WithEvents ddlEtichette As System.Windows.Forms.ComboBox
    Friend WithEvents lblStampante As System.Windows.Forms.Label
    Friend WithEvents lblEtichetta As System.Windows.Forms.Label
    Friend WithEvents gbStampa As System.Windows.Forms.GroupBox
    Friend WithEvents gbStampaFile As System.Windows.Forms.GroupBox
    Friend WithEvents cmbStampantiFile As System.Windows.Forms.ComboBox
    Friend WithEvents lblStampantiFile As System.Windows.Forms.Label
    Friend WithEvents lblCampo As System.Windows.Forms.Label
    Friend WithEvents cmbCampi As System.Windows.Forms.ComboBox
    Friend WithEvents chkStampaFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkMultilineTerminator As System.Windows.Forms.CheckBox
    Friend WithEvents txtMultilineTerminator As System.Windows.Forms.TextBox

#Region "proprieta"
    ''' <summary>
    ''' The defaults select the serial transport. UsaCom and UsaTCP are separate flags, so code that
    ''' switches transport has to set both to keep them consistent.
    ''' </summary>
    Dim UsaCom As Boolean = True
    Dim UsaTCP As Boolean = False
    Dim COM As String = String.Empty
    ''' <summary>
    ''' BAUDRATE stays 0 until a value is stored. SerialPort rejects a baud rate of 0 or less, so it
    ''' must be assigned before a port is opened.
    ''' </summary>
    Dim BAUDRATE As Integer = 0
    ''' <summary>
    ''' PARITA and STOPBIT start at their enums' zero values, Parity.None and StopBits.None.
    ''' SerialPort does not accept StopBits.None, so a stop-bit value must be stored before
    ''' connecting.
    ''' </summary>
    Dim PARITA As System.IO.Ports.Parity
    ''' <summary>
    ''' DATABIT starts at 0, outside the 5 to 8 range SerialPort accepts, and likewise needs a value
    ''' before a port is opened.
    ''' </summary>
    Dim DATABIT As Integer
    Dim STOPBIT As System.IO.Ports.StopBits
    Dim INDIRIZZOIP As String = String.Empty
    ''' <summary>
    ''' PORTAIP starts at 2001 rather than 0, so a TCP attempt has a usable port number even if none
    ''' was entered.
    ''' </summary>
    Dim PORTAIP As Integer = 2001
    Private m_stato As eInstallazione
    Private m_funzionamento As eFunzionamento
    Private m_PathSalvataggioFile As String = String.Empty
    Private _SoloLavoroBilancia As Boolean = False
#End Region

#Region "Classe privata"
    Private fineConfigurazione As Boolean = False
    Private Activity As ClassActivity = Nothing
#End Region

#Region "Class pubblica"

    Private _WizardConfigurazione As Boolean = False


    ''' <summary>
    ''' The field starts at -1 rather than 0, so an unassigned value can be told apart from a real
    ''' zero.
    ''' </summary>
    Private _modificaStato As Integer = -1
    Private _NomeBilancia As String = String.Empty
    Private _TipoBilancia As String = String.Empty
#End Region

#Region "Indicazioni su classe bilancia"
    ''' <summary>
    ''' _Scale stays Nothing until a scale object is assigned, so any use before then needs a
    ''' Nothing check.
    ''' </summary>
    Private _Scale As CommunicationInterface.ClassScale = Nothing
#End Region

#Region "Ricerca su COM aperte secondo parametri standard"
    ''' <summary>
    ''' The list is created with the field rather than on demand, so it is never Nothing and can be
    ''' added to or enumerated without a check. List(Of String) keeps duplicates, so repeated port
    ''' names are not filtered out here.
    ''' </summary>
    Private _ComScalesConnectedList As New List(Of String)
#End Region

    Private _PrimoUtilizzo As Boolean = False

#Region "Metodi del Form"

    ''' <summary>
    ''' InitializeComponent must run before any control is touched. Until it does, every WithEvents
    ''' field above is Nothing and no event handler is attached.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub

#End Region

End Class
