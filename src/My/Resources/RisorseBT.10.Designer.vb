Namespace My.Resources

    Partial Public Class RisorseBT

        Public Shared ReadOnly Property VARIABILI_EMAIL_ID_MERCATO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_ID_MERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_ID_SELEZIONE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_ID_SELEZIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_MAXQS() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_MAXQS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_MERCATO_CASHOUT() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_MERCATO_CASHOUT", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_MERCATO_CHIUSO_PL() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_MERCATO_CHIUSO_PL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_MERCATO_MAXPL() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_MERCATO_MAXPL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_MERCATO_MINPL() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_MERCATO_MINPL", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_MINQS() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_MINQS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NOME_COMPETIZIONE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NOME_COMPETIZIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NOME_EVENTO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NOME_EVENTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NOME_MERCATO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NOME_MERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NOME_SEL_VINCENTE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NOME_SEL_VINCENTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NOME_SELEZIONE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NOME_SELEZIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NOME_STRATEGIA() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NOME_STRATEGIA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NUMERO_SELEZIONI() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NUMERO_SELEZIONI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_NUMEROVINCITORI() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_NUMEROVINCITORI", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_ORA_ATTUALE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_ORA_ATTUALE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_QUOTA_BANCA() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_QUOTA_BANCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_QUOTA_MEDIA_SCBANCA() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_QUOTA_MEDIA_SCBANCA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_QUOTA_MEDIA_SCPUNTA() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_QUOTA_MEDIA_SCPUNTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_QUOTA_PUNTA() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_QUOTA_PUNTA", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_QUOTAPIUSC() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_QUOTAPIUSC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_RISULTATO_EVENTO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_RISULTATO_EVENTO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_STATO_MERCATO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_STATO_MERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_TEMPO_DA_INIZIO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_TEMPO_DA_INIZIO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_TIPOMERCATO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_TIPOMERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_UQS() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_UQS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_UVS() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_UVS", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_VINCITAPOT_SELEZIONE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_VINCITAPOT_SELEZIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_VOLUME_MERCATO() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_VOLUME_MERCATO", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_VOLUME_SELEZIONE() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_VOLUME_SELEZIONE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VARIABILI_EMAIL_VOLUMEQUOTAPIUSC() As String
            Get
                Return ResourceManager.GetString("VARIABILI_EMAIL_VOLUMEQUOTAPIUSC", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Variata_Lingua() As String
            Get
                Return ResourceManager.GetString("Variata_Lingua", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property variazione_runners_attivi() As String
            Get
                Return ResourceManager.GetString("variazione_runners_attivi", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Versione() As String
            Get
                Return ResourceManager.GetString("Versione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Versione_attuale() As String
            Get
                Return ResourceManager.GetString("Versione_attuale", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Versione_di_prova() As String
            Get
                Return ResourceManager.GetString("Versione_di_prova", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Versione_disponibile() As String
            Get
                Return ResourceManager.GetString("Versione_disponibile", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Versione_registrata() As String
            Get
                Return ResourceManager.GetString("Versione_registrata", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property vince() As String
            Get
                Return ResourceManager.GetString("vince", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VINCENTE() As String
            Get
                Return ResourceManager.GetString("VINCENTE", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Vincitore_1() As String
            Get
                Return ResourceManager.GetString("Vincitore_1", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Vincitori_N() As String
            Get
                Return ResourceManager.GetString("Vincitori_N", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VM_Eliminare_Selezionato() As String
            Get
                Return ResourceManager.GetString("VM_Eliminare_Selezionato", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VM_Eliminare_Tutti() As String
            Get
                Return ResourceManager.GetString("VM_Eliminare_Tutti", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VM_Modifica_VM() As String
            Get
                Return ResourceManager.GetString("VM_Modifica_VM", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VM_NomeNonValido() As String
            Get
                Return ResourceManager.GetString("VM_NomeNonValido", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VOLUME() As String
            Get
                Return ResourceManager.GetString("VOLUME", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Volume_selezione() As String
            Get
                Return ResourceManager.GetString("Volume_selezione", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VP_Esiste() As String
            Get
                Return ResourceManager.GetString("VP_Esiste", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property VP_Non_Trovato_STRTG() As String
            Get
                Return ResourceManager.GetString("VP_Non_Trovato_STRTG", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Warning_Connessione_Assente() As String
            Get
                Return ResourceManager.GetString("Warning_Connessione_Assente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Warning_Filtro_Mercati_Elim() As String
            Get
                Return ResourceManager.GetString("Warning_Filtro_Mercati_Elim", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Warning_Monitor_Cartella_Strategie_Mancante() As String
            Get
                Return ResourceManager.GetString("Warning_Monitor_Cartella_Strategie_Mancante", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Warning_No_Mie_Scomm() As String
            Get
                Return ResourceManager.GetString("Warning_No_Mie_Scomm", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Warning_No_Segnali() As String
            Get
                Return ResourceManager.GetString("Warning_No_Segnali", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Warning_Nome_Utente() As String
            Get
                Return ResourceManager.GetString("Warning_Nome_Utente", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property Warning_Strat_Auto() As String
            Get
                Return ResourceManager.GetString("Warning_Strat_Auto", resourceCulture)
            End Get
        End Property

        Public Shared ReadOnly Property XF_250() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XF_250", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Public Shared ReadOnly Property XF_96() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XF_96", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Public Shared ReadOnly Property XFlag_logox() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("XFlag_logox", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Public Shared ReadOnly Property xt96() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xt96", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Public Shared ReadOnly Property xtrader_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xtrader_logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Public Shared ReadOnly Property xtrader_logo3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xtrader_logo3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        Public Shared ReadOnly Property xtrader_logo4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("xtrader_logo4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
