''' <summary>
''' Pairs the version currently in use with the newest version available, so one event can tell
''' handlers both values at once. Both are set once in the constructor and exposed read-only.
''' </summary>
Public Class LiveUpdateVersionEventArgs
    Inherits EventArgs

#Region " Properties "
    Public ReadOnly Property CurrentVersion() As ClassVersionInfo
        Get
            Return m_CurrentVersion
        End Get
    End Property
    Public ReadOnly Property LastAvailableVersion() As ClassVersionInfo
        Get
            Return m_LastAvailableVersion
        End Get
    End Property
#End Region

#Region " Private Member "
    Private m_CurrentVersion As ClassVersionInfo = Nothing
    Private m_LastAvailableVersion As ClassVersionInfo = Nothing
#End Region

#Region " Constructor "
    Public Sub New(ByVal m_current As ClassVersionInfo, ByVal m_last As ClassVersionInfo)
        m_CurrentVersion = m_current
        m_LastAvailableVersion = m_last
    End Sub
#End Region

End Class
