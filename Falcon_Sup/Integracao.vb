''' <summary>
''' Names of the program's databases, read from the host's config file (appSettings BD_Falcon,
''' BD_Vida and BD_Almox).
''' </summary>
Public Module Integracao

    Public ReadOnly Property BD_Falcon As String
        Get
            Return ConfigurationManager.AppSettings("BD_Falcon")
        End Get
    End Property

    Public ReadOnly Property BD_Vida As String
        Get
            Return ConfigurationManager.AppSettings("BD_Vida")
        End Get
    End Property

    Public ReadOnly Property BD_Almox As String
        Get
            Return ConfigurationManager.AppSettings("BD_Almox")
        End Get
    End Property

End Module
