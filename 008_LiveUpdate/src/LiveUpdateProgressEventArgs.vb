''' <summary>
''' Reports update progress to event handlers: how many steps there are in total, how many have been
''' processed, and the step object being handled. All three values are set once in the constructor
''' and only read afterwards.
''' </summary>
Public Class LiveUpdateProgressEventArgs
    Inherits EventArgs

    Public ReadOnly Property TotalSteps() As Integer
        Get
            Return m_TotalSteps
        End Get
    End Property
    Public ReadOnly Property ProcessedStep() As Integer
        Get
            Return m_ProcessedStep
        End Get
    End Property
    Public ReadOnly Property CurrentStep() As ClassProgressStep
        Get
            Return m_CurrentStep
        End Get
    End Property

    Private m_TotalSteps As Integer = 0
    Private m_ProcessedStep As Integer = 0
    Private m_CurrentStep As ClassProgressStep = Nothing

    Public Sub New(ByVal _TotalSteps As Integer, ByVal _ProcessedStep As Integer, ByVal _item As ClassProgressStep)
        m_TotalSteps = _TotalSteps
        m_ProcessedStep = _ProcessedStep
        m_CurrentStep = _item
    End Sub

End Class
