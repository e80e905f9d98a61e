''' <summary>
''' Testi dell'interfaccia nella lingua scelta. Each language is a string resource of the program,
''' Lingue\it_IT.resx and Lingue\en_GB.resx, named after its CultureCodeName.
''' </summary>
Public Class Resources
    Public Enum CultureCodeName
        it_IT
        en_GB
    End Enum

    Public Enum ResourceName
        TipoPizza_00
        TipoPizza_01
        lblComm
        lblMess
        lblConnected
        lblDisconnected
        frmStoricoTitle
        dateCol
        typeCol
        horCol
        pressCol
        lblExit
        lblRemoveFilters
        frmAlarmsTitle
        alarmDesc
        frmAboutTitle
        frmAboutVersion
        Versione
        frmOptionsTitle
        lblPanelAddress
        lblLanguage
        lblSave
        lblSaved
        lblInvalidAddress
    End Enum

    ''' <summary>
    ''' Starts as Italian. Only the Language setter changes it, and the setter also drops the cached
    ''' manager so that the next lookup loads the new language.
    ''' </summary>
    Private Shared mLanguage As CultureCodeName = CultureCodeName.it_IT
    Private Shared mTexts As Global.System.Resources.ResourceManager

    Public Shared Property Language() As CultureCodeName
        Get
            Return mLanguage
        End Get
        Set(value As CultureCodeName)
            mLanguage = value
            mTexts = Nothing
        End Set
    End Property

    Public Shared Function GetValue(name As ResourceName) As String
        ' The manager is built lazily, once per language. Its base name is the class's namespace
        ' followed by the culture code, for example "<namespace>.en_GB", in the class's own
        ' assembly.
        If mTexts Is Nothing Then
            mTexts = New Global.System.Resources.ResourceManager(GetType(Resources).Namespace & "." & mLanguage.ToString, GetType(Resources).Assembly)
        End If
        ' The enum member's name is the resource key, so every ResourceName needs a string with
        ' exactly that name in each language's resources.
        Return mTexts.GetString(name.ToString)
    End Function
End Class
