''' <summary>
''' Holds one printer's settings (speed, density, print direction, peel and cutter switches,
''' transfer mode, X/Y offsets and model) in a serializable object. Each property only reads or
''' writes its own backing field, with no validation and no side effects. A new instance starts with
''' zero numbers, both switches off, direction Up, transfer mode DIRECT and model None. Because the
''' class is marked Serializable and keeps all its state in private fields, a formatter that works
''' on fields can save and restore it whole.
''' </summary>
<Serializable()> _
Public Class ClassPrinterConfig
    ''' <summary>
    ''' Speed and density accept any Integer, including zero and negatives; no range is checked
    ''' here, so any limits depend on the code that sends these values to a printer.
    ''' </summary>
    Private m_PrintSpeed As Integer = 0
    Public Property PrintSpeed() As Integer
        Get
            Return m_PrintSpeed
        End Get
        Set(ByVal value As Integer)
            m_PrintSpeed = value
        End Set
    End Property

    Private m_Density As Integer = 0
    Public Property Density() As Integer
        Get
            Return m_Density
        End Get
        Set(ByVal value As Integer)
            m_Density = value
        End Set
    End Property

    ''' <summary>
    ''' Up is the default direction until a caller assigns another ePrintDirection value.
    ''' </summary>
    Private m_Direction As ClassPrinterInterface.ePrintDirection = ClassPrinterInterface.ePrintDirection.Up
    Public Property Direction() As ClassPrinterInterface.ePrintDirection
        Get
            Return m_Direction
        End Get
        Set(ByVal value As ClassPrinterInterface.ePrintDirection)
            m_Direction = value
        End Set
    End Property

    Private m_UsePeel As Boolean = False
    Public Property UsePeel() As Boolean
        Get
            Return m_UsePeel
        End Get
        Set(ByVal value As Boolean)
            m_UsePeel = value
        End Set
    End Property

    Private m_UseCutter As Boolean = False
    Public Property UseCutter() As Boolean
        Get
            Return m_UseCutter
        End Get
        Set(ByVal value As Boolean)
            m_UseCutter = value
        End Set
    End Property

    ''' <summary>
    ''' DIRECT is the default transfer mode for a new config.
    ''' </summary>
    Private m_TransferMode As ClassPrinterInterface.eTransferModes = ClassPrinterInterface.eTransferModes.DIRECT
    Public Property TransferMode() As ClassPrinterInterface.eTransferModes
        Get
            Return m_TransferMode
        End Get
        Set(ByVal value As ClassPrinterInterface.eTransferModes)
            m_TransferMode = value
        End Set
    End Property

    ''' <summary>
    ''' The offsets also accept any Integer, negatives included; their unit is not fixed by this
    ''' class.
    ''' </summary>
    Private m_X_OFFSET As Integer = 0
    Public Property X_OFFSET() As Integer
        Get
            Return m_X_OFFSET
        End Get
        Set(ByVal value As Integer)
            m_X_OFFSET = value
        End Set
    End Property

    Private m_Y_OFFSET As Integer = 0
    Public Property Y_OFFSET() As Integer
        Get
            Return m_Y_OFFSET
        End Get
        Set(ByVal value As Integer)
            m_Y_OFFSET = value
        End Set
    End Property

    ''' <summary>
    ''' Model stays None until a caller assigns one.
    ''' </summary>
    Private m_Model As ClassPrinterInterface.ePrinterModel = ClassPrinterInterface.ePrinterModel.None
    Public Property Model() As ClassPrinterInterface.ePrinterModel
        Get
            Return m_Model
        End Get
        Set(ByVal value As ClassPrinterInterface.ePrinterModel)
            m_Model = value
        End Set
    End Property

End Class
