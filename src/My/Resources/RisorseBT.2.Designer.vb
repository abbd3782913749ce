Namespace My.Resources

Partial Public Class RisorseBT
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_sologriglia() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_sologriglia", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_sort() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_sort", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_sounds_off() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_sounds_off", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_sounds_on() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_sounds_on", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strat1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_strat1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strat2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_strat2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strat3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_strat3", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strat4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_strat4", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strat5() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_strat5", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strategia() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_strategia", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strategia1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_strategia1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strategia2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_strategia2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strategia3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_strategia3", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strategia4() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_strategia4", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_strategia5() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_strategia5", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_tabellone_mercati() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_tabellone_mercati", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_team_a_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_team_a_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_team_B_1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_team_B_1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_tennis() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_tennis", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_to_qualify() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_to_qualify", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_today() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_today", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_topmost() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_topmost", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_trash() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_trash", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_tv() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_tv", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_unlocked() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_unlocked", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_window() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_16_window", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _16_window_close() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("16_window_close", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_ani_cancel() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_ani_cancel", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_clock_black() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_clock_black", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_gear() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_gear", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_gear_ani_black() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_gear_ani_black", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_gear_ani_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_gear_ani_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_hover_clock_black() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_hover_clock_black", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_hover_clock_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_hover_clock_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_refresh_ani_black() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_refresh_ani_black", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_refresh_ani_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_refresh_ani_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_refresh_black() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_refresh_black", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_wallet_black() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_wallet_black", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_wallet_black_ani() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_wallet_black_ani", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_wallet_white_ani() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_wallet_white_ani", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_x() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_x", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _24_x_white() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_24_x_white", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _48_error() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_48_error", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _48_info() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_48_info", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _48_question() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_48_question", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property _48_warning() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("_48_warning", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property A_da_a() As String
        Get
            Return ResourceManager.GetString("A_da_a", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property A_Scommessa_Abbr() As String
        Get
            Return ResourceManager.GetString("A_Scommessa_Abbr", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbinate() As String
        Get
            Return ResourceManager.GetString("Abbinate", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbinate_Incremento() As String
        Get
            Return ResourceManager.GetString("Abbinate_Incremento", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbonamento_Scaduto_Rinnovare() As String
        Get
            Return ResourceManager.GetString("Abbonamento_Scaduto_Rinnovare", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbonamento_Scaduto_Rinnovare_Titolo() As String
        Get
            Return ResourceManager.GetString("Abbonamento_Scaduto_Rinnovare_Titolo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbonamento_Trial_Scaduto_Testo() As String
        Get
            Return ResourceManager.GetString("Abbonamento_Trial_Scaduto_Testo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbonamento_Trial_Scaduto_Titolo() As String
        Get
            Return ResourceManager.GetString("Abbonamento_Trial_Scaduto_Titolo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbonamento_Tuo_Scaduto_Testo() As String
        Get
            Return ResourceManager.GetString("Abbonamento_Tuo_Scaduto_Testo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbonamento_Tuo_scaduto_Titolo() As String
        Get
            Return ResourceManager.GetString("Abbonamento_Tuo_scaduto_Titolo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbr_Rigori() As String
        Get
            Return ResourceManager.GetString("Abbr_Rigori", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbr_RIS() As String
        Get
            Return ResourceManager.GetString("Abbr_RIS", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbr_Squadra_Casa() As String
        Get
            Return ResourceManager.GetString("Abbr_Squadra_Casa", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbr_Squadra_Ospite() As String
        Get
            Return ResourceManager.GetString("Abbr_Squadra_Ospite", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbr_Squadra_Pareggio() As String
        Get
            Return ResourceManager.GetString("Abbr_Squadra_Pareggio", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbr_Ult_Sosp() As String
        Get
            Return ResourceManager.GetString("Abbr_Ult_Sosp", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbrev_Esecuzioni() As String
        Get
            Return ResourceManager.GetString("Abbrev_Esecuzioni", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbrev_Num() As String
        Get
            Return ResourceManager.GetString("Abbrev_Num", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbrev_Quota_Banca() As String
        Get
            Return ResourceManager.GetString("Abbrev_Quota_Banca", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbrev_Quota_Punta() As String
        Get
            Return ResourceManager.GetString("Abbrev_Quota_Punta", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Abbrev_sec() As String
        Get
            Return ResourceManager.GetString("Abbrev_sec", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property About_Lic_Valida_Fino_Al() As String
        Get
            Return ResourceManager.GetString("About_Lic_Valida_Fino_Al", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property About_Registrato_a() As String
        Get
            Return ResourceManager.GetString("About_Registrato_a", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Accesso_Fallito() As String
        Get
            Return ResourceManager.GetString("Accesso_Fallito", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Adesso() As String
        Get
            Return ResourceManager.GetString("Adesso", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Agg_Programma() As String
        Get
            Return ResourceManager.GetString("Agg_Programma", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Agg_Programma_Errore() As String
        Get
            Return ResourceManager.GetString("Agg_Programma_Errore", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Aggiornamento_Skip() As String
        Get
            Return ResourceManager.GetString("Aggiornamento_Skip", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Aggiungi_al_valore_preesistente() As String
        Get
            Return ResourceManager.GetString("Aggiungi_al_valore_preesistente", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Aggiungi_Anche_A_Tab_Mkt() As String
        Get
            Return ResourceManager.GetString("Aggiungi_Anche_A_Tab_Mkt", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Aggiungi_Mkt_A_Monitor() As String
        Get
            Return ResourceManager.GetString("Aggiungi_Mkt_A_Monitor", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Aggiunta_Mercato_Monitor() As String
        Get
            Return ResourceManager.GetString("Aggiunta_Mercato_Monitor", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Aggiunta_Monitor() As String
        Get
            Return ResourceManager.GetString("Aggiunta_Monitor", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Aggiunto_A_Preferiti() As String
        Get
            Return ResourceManager.GetString("Aggiunto_A_Preferiti", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Al_data() As String
        Get
            Return ResourceManager.GetString("Al_data", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Alla_quota() As String
        Get
            Return ResourceManager.GetString("Alla_quota", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Altri_Risultati() As String
        Get
            Return ResourceManager.GetString("Altri_Risultati", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Altro_Ris_Casa() As String
        Get
            Return ResourceManager.GetString("Altro_Ris_Casa", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Altro_Ris_Ospite() As String
        Get
            Return ResourceManager.GetString("Altro_Ris_Ospite", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Altro_Ris_Pareggio() As String
        Get
            Return ResourceManager.GetString("Altro_Ris_Pareggio", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Altro_Ris_Qualsiasi() As String
        Get
            Return ResourceManager.GetString("Altro_Ris_Qualsiasi", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Apertura_Finestra_Mercato() As String
        Get
            Return ResourceManager.GetString("Apertura_Finestra_Mercato", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Apertura_Finestra_MKT() As String
        Get
            Return ResourceManager.GetString("Apertura_Finestra_MKT", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_ACCOUNT_PENDING_PASSWORD_CHANGE() As String
        Get
            Return ResourceManager.GetString("API_ERR_ACCOUNT_PENDING_PASSWORD_CHANGE", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_BET_ACTION_ERROR() As String
        Get
            Return ResourceManager.GetString("API_ERR_BET_ACTION_ERROR", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_BET_TAKEN_OR_LAPSED() As String
        Get
            Return ResourceManager.GetString("API_ERR_BET_TAKEN_OR_LAPSED", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_CANCELLED_NOT_PLACED() As String
        Get
            Return ResourceManager.GetString("API_ERR_CANCELLED_NOT_PLACED", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_ERROR_IN_ORDER() As String
        Get
            Return ResourceManager.GetString("API_ERR_ERROR_IN_ORDER", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_INSUFFICIENT_FUNDS() As String
        Get
            Return ResourceManager.GetString("API_ERR_INSUFFICIENT_FUNDS", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_INTERNAL_ERROR() As String
        Get
            Return ResourceManager.GetString("API_ERR_INTERNAL_ERROR", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_INVALID_BET_SIZE() As String
        Get
            Return ResourceManager.GetString("API_ERR_INVALID_BET_SIZE", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_INVALID_PERSISTENCE_TYPE() As String
        Get
            Return ResourceManager.GetString("API_ERR_INVALID_PERSISTENCE_TYPE", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_INVALID_PROFIT_RATIO() As String
        Get
            Return ResourceManager.GetString("API_ERR_INVALID_PROFIT_RATIO", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_INVALID_SESSION_INFORMATION() As String
        Get
            Return ResourceManager.GetString("API_ERR_INVALID_SESSION_INFORMATION", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_INVALID_USERNAME_OR_PASSWORD() As String
        Get
            Return ResourceManager.GetString("API_ERR_INVALID_USERNAME_OR_PASSWORD", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_LOSS_LIMIT_EXCEEDED() As String
        Get
            Return ResourceManager.GetString("API_ERR_LOSS_LIMIT_EXCEEDED", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_MARKET_SUSPENDED() As String
        Get
            Return ResourceManager.GetString("API_ERR_MARKET_SUSPENDED", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_NO_SESSION() As String
        Get
            Return ResourceManager.GetString("API_ERR_NO_SESSION", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_ERR_REGULATOR_IS_NOT_AVAILABLE() As String
        Get
            Return ResourceManager.GetString("API_ERR_REGULATOR_IS_NOT_AVAILABLE", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property API_Monitor() As String
        Get
            Return ResourceManager.GetString("API_Monitor", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Applic_Strategia_Annullata() As String
        Get
            Return ResourceManager.GetString("Applic_Strategia_Annullata", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Applicata_Da_Mercato() As String
        Get
            Return ResourceManager.GetString("Applicata_Da_Mercato", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Applicata_Da_Selezione() As String
        Get
            Return ResourceManager.GetString("Applicata_Da_Selezione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Applicazione() As String
        Get
            Return ResourceManager.GetString("Applicazione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Applicazione_Configurazione() As String
        Get
            Return ResourceManager.GetString("Applicazione_Configurazione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Arresta() As String
        Get
            Return ResourceManager.GetString("Arresta", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Arresta_Questa_Strategia() As String
        Get
            Return ResourceManager.GetString("Arresta_Questa_Strategia", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Arresta_Tutte() As String
        Get
            Return ResourceManager.GetString("Arresta_Tutte", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Arresta_Tutte_Evento() As String
        Get
            Return ResourceManager.GetString("Arresta_Tutte_Evento", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Arresta_Tutte_Mercato() As String
        Get
            Return ResourceManager.GetString("Arresta_Tutte_Mercato", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property arrow_down_blue() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("arrow_down_blue", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property arrow_up_green() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("arrow_up_green", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
    '''</summary>
    Public Shared ReadOnly Property arrrow_9x9() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("arrrow_9x9", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attesa_Risultati() As String
        Get
            Return ResourceManager.GetString("Attesa_Risultati", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attiva_a() As String
        Get
            Return ResourceManager.GetString("Attiva_a", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attiva_CO_Automatico() As String
        Get
            Return ResourceManager.GetString("Attiva_CO_Automatico", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivare_Selezione() As String
        Get
            Return ResourceManager.GetString("Attivare_Selezione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property ATTIVAZIONE() As String
        Get
            Return ResourceManager.GetString("ATTIVAZIONE", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_abbonamento() As String
        Get
            Return ResourceManager.GetString("Attivazione_abbonamento", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_errore_connessione() As String
        Get
            Return ResourceManager.GetString("Attivazione_errore_connessione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Errore_Titolo() As String
        Get
            Return ResourceManager.GetString("Attivazione_Errore_Titolo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Errore_TokenUsato() As String
        Get
            Return ResourceManager.GetString("Attivazione_Errore_TokenUsato", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Licenza() As String
        Get
            Return ResourceManager.GetString("Attivazione_Licenza", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Licenza_Procedura() As String
        Get
            Return ResourceManager.GetString("Attivazione_Licenza_Procedura", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_richiesto_codice() As String
        Get
            Return ResourceManager.GetString("Attivazione_richiesto_codice", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Simulazione() As String
        Get
            Return ResourceManager.GetString("Attivazione_Simulazione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Token() As String
        Get
            Return ResourceManager.GetString("Attivazione_Token", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Token_Fallita() As String
        Get
            Return ResourceManager.GetString("Attivazione_Token_Fallita", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_Trial_Fallita() As String
        Get
            Return ResourceManager.GetString("Attivazione_Trial_Fallita", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Attivazione_versione_prova() As String
        Get
            Return ResourceManager.GetString("Attivazione_versione_prova", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Auth2Fact_Testo() As String
        Get
            Return ResourceManager.GetString("Auth2Fact_Testo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Auth2Fact_Titolo() As String
        Get
            Return ResourceManager.GetString("Auth2Fact_Titolo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Auth2Fatc_Err() As String
        Get
            Return ResourceManager.GetString("Auth2Fatc_Err", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Automazione() As String
        Get
            Return ResourceManager.GetString("Automazione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avvertenza() As String
        Get
            Return ResourceManager.GetString("Avvertenza", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avvertenza_Massima_Esposizione() As String
        Get
            Return ResourceManager.GetString("Avvertenza_Massima_Esposizione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avvertenza_Massima_Esposizione_MKT() As String
        Get
            Return ResourceManager.GetString("Avvertenza_Massima_Esposizione_MKT", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avvertenza_Simulazione() As String
        Get
            Return ResourceManager.GetString("Avvertenza_Simulazione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avvertenza_SImulazione_2() As String
        Get
            Return ResourceManager.GetString("Avvertenza_SImulazione_2", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avviso_Separatore_Decimale() As String
        Get
            Return ResourceManager.GetString("Avviso_Separatore_Decimale", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avviso_Sessioni_Multiple_Testo() As String
        Get
            Return ResourceManager.GetString("Avviso_Sessioni_Multiple_Testo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property Avviso_Sessioni_Multiple_Titolo() As String
        Get
            Return ResourceManager.GetString("Avviso_Sessioni_Multiple_Titolo", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_AddPreferiti() As String
        Get
            Return ResourceManager.GetString("AZIONE_AddPreferiti", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_ApriFinestraMercato() As String
        Get
            Return ResourceManager.GetString("AZIONE_ApriFinestraMercato", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_ArrestaStrategia() As String
        Get
            Return ResourceManager.GetString("AZIONE_ArrestaStrategia", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_AttivaDisattivaRegola() As String
        Get
            Return ResourceManager.GetString("AZIONE_AttivaDisattivaRegola", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_CancellaScommessa() As String
        Get
            Return ResourceManager.GetString("AZIONE_CancellaScommessa", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_Cashout() As String
        Get
            Return ResourceManager.GetString("AZIONE_Cashout", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_Dutching() As String
        Get
            Return ResourceManager.GetString("AZIONE_Dutching", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_EvidenziaSelezione() As String
        Get
            Return ResourceManager.GetString("AZIONE_EvidenziaSelezione", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_InviaEmail() As String
        Get
            Return ResourceManager.GetString("AZIONE_InviaEmail", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_MemorizzaValore() As String
        Get
            Return ResourceManager.GetString("AZIONE_MemorizzaValore", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_MessaggioTelegram() As String
        Get
            Return ResourceManager.GetString("AZIONE_MessaggioTelegram", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_MostraMessaggio() As String
        Get
            Return ResourceManager.GetString("AZIONE_MostraMessaggio", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_MostraMessaggio_Tipo1() As String
        Get
            Return ResourceManager.GetString("AZIONE_MostraMessaggio_Tipo1", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_MostraMessaggio_Tipo2() As String
        Get
            Return ResourceManager.GetString("AZIONE_MostraMessaggio_Tipo2", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_MostraMessaggio_Tipo3() As String
        Get
            Return ResourceManager.GetString("AZIONE_MostraMessaggio_Tipo3", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_MostraMessaggio_Tipo4() As String
        Get
            Return ResourceManager.GetString("AZIONE_MostraMessaggio_Tipo4", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_Piazza_scommessa() As String
        Get
            Return ResourceManager.GetString("AZIONE_Piazza_scommessa", resourceCulture)
        End Get
    End Property
    
    Public Shared ReadOnly Property AZIONE_PiazzaScCondizionata() As String
        Get
            Return ResourceManager.GetString("AZIONE_PiazzaScCondizionata", resourceCulture)
        End Get
    End Property
    
End Class
End Namespace
