''' <summary>
''' Holds a version as an integer number, with a description and a release date, all set once in the
''' constructor and exposed as read-only properties, for comparing and reporting versions.
''' </summary>
Public Class ClassVersionInfo
    Public ReadOnly Property Version() As Integer
        Get
            Return m_Version
        End Get
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return m_Description
        End Get
    End Property
    Public ReadOnly Property ReleaseDate() As Date
        Get
            Return m_ReleaseDate
        End Get
    End Property

    Private m_Version As Integer = 0
    Private m_Description As String = ""
    Private m_ReleaseDate As Date = Nothing

    Public Sub New(ByVal m_ver As Integer, ByVal m_desc As String, ByVal m_date As Date)
        m_Version = m_ver
        m_Description = m_desc
        m_ReleaseDate = m_date
    End Sub
End Class
