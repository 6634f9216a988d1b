''' <summary>
''' The program's own settings that the screens read directly.
''' </summary>
Public Class clsSecurity

    Private mDeveloper As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Set by the callers before DataSourcePassword is read; it is only stored.</summary>
    Public WriteOnly Property Developer() As String
        Set(ByVal Value As String)
            mDeveloper = Value
        End Set
    End Property

    ''' <summary>The database password, the appSetting DataSourcePassword of the program's configuration.</summary>
    Public ReadOnly Property DataSourcePassword() As String
        Get
            Return CStr(New System.Configuration.AppSettingsReader().GetValue("DataSourcePassword", GetType(String)))
        End Get
    End Property

End Class
