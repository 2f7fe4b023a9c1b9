Namespace My.Resources

    ''' <summary>
    ''' The texts of ResLang.resx (neutral culture), read through a ResourceManager in the current UI
    ''' culture.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module ResLang

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("MS6_Updater.ResLang", GetType(ResLang).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property AenderungenUebernommen() As String
            Get
                Return ResourceManager.GetString("AenderungenUebernommen")
            End Get
        End Property

        Friend ReadOnly Property DateienAktualisiert() As String
            Get
                Return ResourceManager.GetString("DateienAktualisiert")
            End Get
        End Property

        Friend ReadOnly Property EinstellungenUebernommen() As String
            Get
                Return ResourceManager.GetString("EinstellungenUebernommen")
            End Get
        End Property

        Friend ReadOnly Property FehlendeZugriffsrechte() As String
            Get
                Return ResourceManager.GetString("FehlendeZugriffsrechte")
            End Get
        End Property

        Friend ReadOnly Property FehlerBeimAktualisieren() As String
            Get
                Return ResourceManager.GetString("FehlerBeimAktualisieren")
            End Get
        End Property

        Friend ReadOnly Property FehlerBeimInstallierenDesUpdates() As String
            Get
                Return ResourceManager.GetString("FehlerBeimInstallierenDesUpdates")
            End Get
        End Property

        Friend ReadOnly Property MemoStep6WirdNeuGestartet() As String
            Get
                Return ResourceManager.GetString("MemoStep6WirdNeuGestartet")
            End Get
        End Property

        Friend ReadOnly Property ZuGeringeBenutzerrechte() As String
            Get
                Return ResourceManager.GetString("ZuGeringeBenutzerrechte")
            End Get
        End Property
    End Module
End Namespace
