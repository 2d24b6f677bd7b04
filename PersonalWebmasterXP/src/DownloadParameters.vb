''' <summary>
''' Holds the connection and directory settings for a download as string properties, each backed by
''' its own private field, so a read returns exactly what was last assigned, or Nothing if never
''' set.
''' </summary>
Public Class DownloadParameters

    Private attDownloadServerName As String
    Private attDownloadUserName As String
    Private attDownloadPassword As String
    ''' <summary>
    ''' The port is kept as a String, so any text is accepted and no numeric check or conversion
    ''' happens here.
    ''' </summary>
    Private attDownloadPort As String
    Private attDownloadTemplateDir As String
    Private attDownloadImageDir As String


    Public Property DownloadServerName() As String
        Get
            ' Assigning to the property name sets the getter's return value; every getter here
            ' uses this form.
            DownloadServerName = attDownloadServerName
        End Get

        Set(ByVal Value As String)
            attDownloadServerName = Value
        End Set
    End Property



    Public Property DownloadUserName() As String
        Get
            DownloadUserName = attDownloadUserName
        End Get

        Set(ByVal Value As String)
            attDownloadUserName = Value
        End Set
    End Property


    Public Property DownloadPassword() As String
        Get
            DownloadPassword = attDownloadPassword
        End Get

        Set(ByVal Value As String)
            attDownloadPassword = Value
        End Set
    End Property


    Public Property DownloadPort() As String
        Get
            DownloadPort = attDownloadPort
        End Get

        Set(ByVal Value As String)
            attDownloadPort = Value
        End Set
    End Property


    Public Property DownloadTemplateDir() As String
        Get
            DownloadTemplateDir = attDownloadTemplateDir
        End Get

        Set(ByVal Value As String)
            ' Paths are stored as given, with no separator added or checked.
            attDownloadTemplateDir = Value
        End Set
    End Property


    Public Property DownloadImageDir() As String
        Get
            DownloadImageDir = attDownloadImageDir
        End Get

        Set(ByVal Value As String)
            attDownloadImageDir = Value
        End Set
    End Property


End Class
