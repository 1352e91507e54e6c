''' <summary>
''' Keeps an IP, a user ID and a password in shared fields, so every caller reads and writes the
''' same values; the private constructor prevents instances, and the properties store values
''' unchanged.
''' </summary>
Public NotInheritable Class FTPSettings
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Nothing until first assigned; no default is set here.
    ''' </summary>
    Private Shared m_IP As String
    Public Shared Property IP() As String
        Get
            Return m_IP
        End Get
        Set(value As String)
            m_IP = value
        End Set
    End Property

    Private Shared m_UserID As String
    Public Shared Property UserID() As String
        Get
            Return m_UserID
        End Get
        Set(value As String)
            m_UserID = value
        End Set
    End Property

    Private Shared m_Password As String
    Public Shared Property Password() As String
        Get
            Return m_Password
        End Get
        Set(value As String)
            m_Password = value
        End Set
    End Property
End Class
