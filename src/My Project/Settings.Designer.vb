Imports System.Configuration

Namespace My
    ''' <summary>The program's settings (CALRITEC.exe.config): the server, the company and the node.</summary>
    Partial Friend NotInheritable Class MySettings
        Inherits ApplicationSettingsBase

        Public Shared ReadOnly Property [Default] As MySettings = CType(Synchronized(New MySettings), MySettings)

        <ApplicationScopedSetting(), DefaultSettingValue("127.0.0.1,1433")> Public ReadOnly Property Server As String
            Get
                Return Me("Server")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("calritec")> Public ReadOnly Property Password As String
            Get
                Return Me("Password")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("CALRT")> Public ReadOnly Property CompCode As String
            Get
                Return Me("CompCode")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("2026")> Public ReadOnly Property Year As String
            Get
                Return Me("Year")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("1")> Public ReadOnly Property NodeId As String
            Get
                Return Me("NodeId")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("30")> Public ReadOnly Property SqlTimeOut As String
            Get
                Return Me("SqlTimeOut")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("True")> Public ReadOnly Property HeadOffice As Boolean
            Get
                Return Me("HeadOffice")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("")> Public ReadOnly Property HeadServer As String
            Get
                Return Me("HeadServer")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("")> Public ReadOnly Property HeadCompCode As String
            Get
                Return Me("HeadCompCode")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("")> Public ReadOnly Property BackDb As String
            Get
                Return Me("BackDb")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("")> Public ReadOnly Property OfflineServer As String
            Get
                Return Me("OfflineServer")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("CALRITEC JEWELLERS")> Public ReadOnly Property CompanyName As String
            Get
                Return Me("CompanyName")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("12, MAIN ROAD")> Public ReadOnly Property Add1 As String
            Get
                Return Me("Add1")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("")> Public ReadOnly Property Add2 As String
            Get
                Return Me("Add2")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("TOWN HALL")> Public ReadOnly Property Area As String
            Get
                Return Me("Area")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("MADURAI")> Public ReadOnly Property City As String
            Get
                Return Me("City")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("0452 2345678")> Public ReadOnly Property Phone As String
            Get
                Return Me("Phone")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("JEWELLERY")> Public ReadOnly Property Product As String
            Get
                Return Me("Product")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("1")> Public ReadOnly Property PrintFormat As String
            Get
                Return Me("PrintFormat")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("True")> Public ReadOnly Property DuplicateCustomerNames As Boolean
            Get
                Return Me("DuplicateCustomerNames")
            End Get
        End Property
        <ApplicationScopedSetting(), DefaultSettingValue("")> Public ReadOnly Property SMSPortNo As String
            Get
                Return Me("SMSPortNo")
            End Get
        End Property
    End Class

    <HideModuleName()> Friend Module MySettingsProperty
        Friend ReadOnly Property Settings As MySettings
            Get
                Return MySettings.Default
            End Get
        End Property
    End Module
End Namespace
