Imports System.Configuration
Imports System.Data.SqlClient

''' <summary>
''' The start of the screens: it does what the host program of the system does for them and no more.
''' It fills the shared settings, makes the logged-in user and opens the screen named on the command line.
''' </summary>
Public Module Program

    Public ReadOnly Screens As String() = {"frmUsers", "frmUserGroups", "frmPrivilages", "frmGroupPrivilages",
        "frmAdvancedSecurity", "frmAdvancedSecurityPA", "frmAdvancedSecurityST", "frmAdvancedSecurityPTyp",
        "frmSettings", "frmEntryLog", "frmEntryLogFiles", "frmUserActions", "frmLoginTrialsError",
        "frmAccessLevelsReport", "frmUserAccessLevelsReport", "frmGroupAccessLevelsReport",
        "frmSecurityActionsReport", "frmMaintenance", "frmShrink", "frmSupport"}

    ''' <summary>mono Launcher.exe screen [en|ar] [login]</summary>
    Public Sub Main(ByVal args As String())
        If args.Length = 0 Then
            Console.WriteLine("Usage: mono Launcher.exe <screen> [en|ar] [login]")
            Console.WriteLine("Screens:")
            For Each s As String In Screens
                Console.WriteLine("  " & s)
            Next
            Return
        End If
        Dim language As String = Nothing
        Dim login As String = Nothing
        For Each a As String In args.Skip(1)
            If a.ToLower() = "en" OrElse a.ToLower() = "ar" Then language = a Else login = a
        Next
        Dim user As Common.clsSecurity = Start(language, login)
        Application.EnableVisualStyles()
        Application.Run(CreateScreen(args(0), user))
    End Sub

    ''' <summary>Fills Common.clsCommon.SystemSettings from the configuration and returns the logged-in user.</summary>
    Public Function Start(Optional ByVal language As String = Nothing, Optional ByVal login As String = Nothing) As Common.clsSecurity
        Dim config As New AppSettingsReader
        Dim settings As Common.clsCommon.Settings = Common.clsCommon.SystemSettings
        settings.DataSourcePassword = config.GetValue("DataSourcePassword", GetType(String))
        If language Is Nothing Then language = config.GetValue("Language", GetType(String))
        settings.CurentLanguage = If(language.ToLower().StartsWith("en"), Utilities.clsLanguage.Language.English, Utilities.clsLanguage.Language.Arabic)
        settings.Firm = config.GetValue("Firm", GetType(String))
        settings.FirmEn = config.GetValue("FirmEn", GetType(String))
        settings.DefaultMarketID = CInt(config.GetValue("DefaultMarketID", GetType(String)))
        settings.CurrentDate = Date.Today

        Dim user As New Common.clsSecurity
        user.Connection = New SqlConnection(config.GetValue("cnPririnor.ConnectionString", GetType(String)) & ";password=" & settings.DataSourcePassword)
        user.UserId = If(login, config.GetValue("Login", GetType(String)))
        Return user
    End Function

    ''' <summary>Creates the screen of that name and hands it the user where it has a CurrentUser property.</summary>
    Public Function CreateScreen(ByVal name As String, ByVal user As Common.clsSecurity) As Form
        Dim screen As Type = GetType(SecurityLibrary.frmUsers).Assembly.GetType("SecurityLibrary." & name, True, True)
        Dim frm As Form = CType(Activator.CreateInstance(screen), Form)
        If screen.GetProperty("CurrentUser") IsNot Nothing Then CallByName(frm, "CurrentUser", CallType.Let, user)
        Return frm
    End Function

End Module
