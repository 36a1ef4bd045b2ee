''' <summary>
''' Holds the data for one weighing capacity: an enabled flag, a number kept as text, the capacity
''' and the division step each with its own unit, and a decimals count. Nothing is validated or
''' converted here; the constructors and setters only store values.
''' </summary>
Public Class ClassCapacity
    Public Enum eUnitaDiMisura
        g
        Kg
        Lb
        T
    End Enum

    ''' <summary>
    ''' Members carry the fixed values 0 to 4, so converting one to Integer gives a stable position.
    ''' </summary>
    Public Enum eCapacityIndex
        PLATFORM_1 = 0
        PLATFORM_2 = 1
        PLATFORM_3 = 2
        PLATFORM_4 = 3
        PLATFORM_REMOTE = 4
    End Enum

    Private m_enabled As Boolean = False
    Public Property Enabled() As Boolean
        Get
            Return m_enabled
        End Get
        Set(ByVal Value As Boolean)
            m_enabled = Value
        End Set
    End Property

    Private m_number As String = "0"
    Public Property Number() As String
        Get
            Return m_number
        End Get
        Set(ByVal Value As String)
            ' Assigning a string equal to the current one leaves the field unchanged; any other
            ' value, including Nothing, replaces it.
            If Value <> m_number Then m_number = Value
        End Set
    End Property

    Private m_capacity As Decimal = 0
    Public Property Capacity() As Decimal
        Get
            Return m_capacity
        End Get
        Set(ByVal Value As Decimal)
            m_capacity = Value
        End Set
    End Property

    Private m_capUM As eUnitaDiMisura = eUnitaDiMisura.Kg
    Public Property CapacityUM() As eUnitaDiMisura
        Get
            Return m_capUM
        End Get
        Set(ByVal Value As eUnitaDiMisura)
            m_capUM = Value
        End Set
    End Property

    Private m_division As Decimal = 0
    Public Property Division() As Decimal
        Get
            Return m_division
        End Get
        Set(ByVal Value As Decimal)
            m_division = Value
        End Set
    End Property

    ''' <summary>
    ''' This default differs from CapacityUM's. With both defaults, Capacity 15 and Division 5 mean
    ''' 15 Kg in steps of 5 g, and this class does no conversion between the two units.
    ''' </summary>
    Private m_divUM As eUnitaDiMisura = eUnitaDiMisura.g
    Public Property DivisionUM() As eUnitaDiMisura
        Get
            Return m_divUM
        End Get
        Set(ByVal Value As eUnitaDiMisura)
            m_divUM = Value
        End Set
    End Property

    Private m_decimals As Integer = 0
    Public Property Decimals() As Integer
        Get
            Return m_decimals
        End Get
        Set(ByVal Value As Integer)
            m_decimals = Value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal _enabled As Boolean, _
                    ByVal _number As String, _
                    ByVal _capacity As Decimal, _
                    ByVal _capacityUM As eUnitaDiMisura, _
                    ByVal _division As Decimal, _
                    ByVal _divisionUM As eUnitaDiMisura, _
                    ByVal _decimals As Integer)
        m_enabled = _enabled
        m_number = _number
        m_capacity = _capacity
        m_capUM = _capacityUM
        m_division = _division
        m_divUM = _divisionUM
        m_decimals = _decimals
    End Sub
End Class
