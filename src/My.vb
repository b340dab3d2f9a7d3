Namespace My

    ''' <summary>
    ''' The project's own My (MyType Custom): the running Application, the computer, the default
    ''' main window and the settings.
    ''' </summary>
    <HideModuleName()>
    Friend Module MyWpfExtension
        ''' <summary>
        ''' CType throws InvalidCastException when Application.Current is some other Application
        ''' class. It gives Nothing when no WPF application is running, as under a test runner, so
        ''' callers outside the running app must check for Nothing.
        ''' </summary>
        Friend ReadOnly Property Application As Global.Exa_13.Application
            Get
                Return CType(Global.System.Windows.Application.Current, Global.Exa_13.Application)
            End Get
        End Property
        ''' <summary>
        ''' Each of these three auto-properties is created once, when the module is first used. The
        ''' whole program therefore shares one Computer, one MyWindows and one MySettings, and a
        ''' value set through Settings is seen by every later read.
        ''' </summary>
        Friend ReadOnly Property Computer As New Global.Microsoft.VisualBasic.Devices.Computer
        Friend ReadOnly Property Windows As New MyWindows
        ''' <summary>
        ''' ApplicationSettingsBase keeps changed values in memory until Save is called on this
        ''' instance, and nothing in this file calls it.
        ''' </summary>
        Friend ReadOnly Property Settings As New MySettings
    End Module

    Friend Class MyWindows
        ''' <summary>
        ''' Stays Nothing until MainWindow is first read; only that getter assigns it.
        ''' </summary>
        Private _MainWindow As Global.Exa_13.MainWindow
        ''' <summary>
        ''' A default window, made on first use.
        ''' </summary>
        Public ReadOnly Property MainWindow As Global.Exa_13.MainWindow
            Get
                ' The field is never reset, so every later read returns this same instance,
                ' including after that window has been closed.
                If _MainWindow Is Nothing Then _MainWindow = New Global.Exa_13.MainWindow
                Return _MainWindow
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The user's settings.
    ''' </summary>
    Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        ''' <summary>
        ''' UserScopedSetting stores the value per user. When the user has no stored value yet, the
        ''' settings provider converts the DefaultSettingValue text to the property type. The key
        ''' passed to Me(...) must equal the property name, because ApplicationSettingsBase
        ''' registers each setting under its property's name; a mismatch makes the indexer throw
        ''' SettingsPropertyNotFoundException.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property Product_ID As String
            Get
                ' Reads the in-memory property values, which ApplicationSettingsBase loads from
                ' the user's configuration on first access.
                Return CType(Me("Product_ID"), String)
            End Get
            Set(ByVal value As String)
                ' Assigning through the indexer first raises SettingChanging, where a handler can
                ' cancel the change. Otherwise it stores the value and raises PropertyChanged for
                ' this setting.
                Me("Product_ID") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property Registratie As String
            Get
                Return CType(Me("Registratie"), String)
            End Get
            Set(ByVal value As String)
                Me("Registratie") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property Recente_lijsten As String
            Get
                Return CType(Me("Recente_lijsten"), String)
            End Get
            Set(ByVal value As String)
                Me("Recente_lijsten") = value
            End Set
        End Property

        ''' <summary>
        ''' The default text "0" is converted to Integer, so Taal reads as 0 until a value is
        ''' stored.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0")>
        Public Property Taal As Integer
            Get
                Return CType(Me("Taal"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Taal") = value
            End Set
        End Property

        ''' <summary>
        ''' The default "True" parses to Boolean True, so Animatie is on until it is set to False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property Animatie As Boolean
            Get
                Return CType(Me("Animatie"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Animatie") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property Converter_vervangen As Boolean
            Get
                Return CType(Me("Converter_vervangen"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Converter_vervangen") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property info_weergegeven As Boolean
            Get
                Return CType(Me("info_weergegeven"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("info_weergegeven") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property automatisch_downloaden_updates As Boolean
            Get
                Return CType(Me("automatisch_downloaden_updates"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("automatisch_downloaden_updates") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False")>
        Public Property Thema_willekeurig As Boolean
            Get
                Return CType(Me("Thema_willekeurig"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Thema_willekeurig") = value
            End Set
        End Property

        ''' <summary>
        ''' The default is the name of a XAML file; this class only stores the name and never loads
        ''' it.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("thema_Standaard.xaml")>
        Public Property Thema As String
            Get
                Return CType(Me("Thema"), String)
            End Get
            Set(ByVal value As String)
                Me("Thema") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("True")>
        Public Property Setting_updaten As Boolean
            Get
                Return CType(Me("Setting_updaten"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Setting_updaten") = value
            End Set
        End Property

        ''' <summary>
        ''' Two words are packed into one string separated by a space, and this class never splits
        ''' them, so readers must parse the words themselves.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("False False")>
        Public Property standaard_voorlezen As String
            Get
                Return CType(Me("standaard_voorlezen"), String)
            End Get
            Set(ByVal value As String)
                Me("standaard_voorlezen") = value
            End Set
        End Property

        ''' <summary>
        ''' A number kept as String with default "6". Readers have to convert it, and nothing here
        ''' rejects text that is not a number.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("6")>
        Public Property lettertypegroote As String
            Get
                Return CType(Me("lettertypegroote"), String)
            End Get
            Set(ByVal value As String)
                Me("lettertypegroote") = value
            End Set
        End Property

        ''' <summary>
        ''' Each default fixes how many space-separated numbers a first run sees: five here and in
        ''' stan_instellingen_oef_meerkeuze, four in stan_instellingen_oef_training. This class does
        ''' no parsing, so any new default must keep the word count its readers expect.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0 0 -1 0 0")>
        Public Property stan_instellingen_oef_invul As String
            Get
                Return CType(Me("stan_instellingen_oef_invul"), String)
            End Get
            Set(ByVal value As String)
                Me("stan_instellingen_oef_invul") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0 0 -1 0 4")>
        Public Property stan_instellingen_oef_meerkeuze As String
            Get
                Return CType(Me("stan_instellingen_oef_meerkeuze"), String)
            End Get
            Set(ByVal value As String)
                Me("stan_instellingen_oef_meerkeuze") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("0 0 -1 0")>
        Public Property stan_instellingen_oef_training As String
            Get
                Return CType(Me("stan_instellingen_oef_training"), String)
            End Get
            Set(ByVal value As String)
                Me("stan_instellingen_oef_training") = value
            End Set
        End Property

        ''' <summary>
        ''' The version and check-date settings are plain strings that default to empty, and no
        ''' format is checked when they are set.
        ''' </summary>
        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property nieuwste_versie As String
            Get
                Return CType(Me("nieuwste_versie"), String)
            End Get
            Set(ByVal value As String)
                Me("nieuwste_versie") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property laaste_controle_updates As String
            Get
                Return CType(Me("laaste_controle_updates"), String)
            End Get
            Set(ByVal value As String)
                Me("laaste_controle_updates") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSetting(), Global.System.Configuration.DefaultSettingValue("")>
        Public Property huidige_versie As String
            Get
                Return CType(Me("huidige_versie"), String)
            End Get
            Set(ByVal value As String)
                Me("huidige_versie") = value
            End Set
        End Property
    End Class
End Namespace
