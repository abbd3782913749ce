Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Classe di risorse fortemente tipizzata per la ricerca di stringhe localizzate e così via.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Partial Class RisorseBT
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Restituisce l'istanza di ResourceManager nella cache utilizzata da questa classe.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SyriRen.RisorseBT", GetType(RisorseBT).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Esegue l'override della proprietà CurrentUICulture del thread corrente per tutte le
        '''  ricerche di risorse eseguite utilizzando questa classe di risorse fortemente tipizzata.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _10_hide() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_10_hide", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_ball() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_ball", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_close() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_close", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_closebutton() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_closebutton", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_corner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_corner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_detach() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_detach", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_down() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_down", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_maximize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_maximize", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_minimize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_minimize", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_normal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_normal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_notopmost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_notopmost", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_pref_off() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_pref_off", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_pref_on() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_pref_on", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_redcard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_redcard", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_shot_on_target() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_shot_on_target", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_substitution() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_substitution", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_topmost() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_topmost", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_up() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_up", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_var_green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_var_green", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_var_red() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_var_red", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_yelllowredcard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_yelllowredcard", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _12_yellowcard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_12_yellowcard", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_addfiltro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_addfiltro", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_addmonitor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_addmonitor", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_addsegnale() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_addsegnale", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_automaz() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_automaz", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_automazione_play() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_automazione_play", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_automazione_stop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_automazione_stop", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_basketball() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_basketball", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_bfchart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_bfchart", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_both_teams() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_both_teams", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_cancel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_cancel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_candlestick() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_candlestick", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_clock() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_clock", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_clone() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_clone", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_closeall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_closeall", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_collapse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_collapse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_combined_total() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_combined_total", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_config_add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_config_add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_conn_high() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_conn_high", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_copy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_copy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_correct_score() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_correct_score", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_deleteall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_deleteall", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_double_chance() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_double_chance", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_Dutching() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_Dutching", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_each_way() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_each_way", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_earth_find() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_earth_find", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_edit() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_edit", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_elimina_sig_nv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_elimina_sig_nv", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_evento() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_evento", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_expand() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_expand", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_extra_time() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_extra_time", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_fav_win() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_fav_win", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_filtro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_filtro", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_finish() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_finish", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_first_half_goals() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_first_half_goals", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_flag_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_flag_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_flag_yellow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_flag_yellow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_folder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_folder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_fonti() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_fonti", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_game_by_game() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_game_by_game", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_green() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_green", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_half_full() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_half_full", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_half_time() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_half_time", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_half_time_score() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_half_time_score", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_handicap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_handicap", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_hourglass() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_hourglass", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_info", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_inplay() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_inplay", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_ladder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_ladder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_locked() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_locked", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_login() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_login", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_logout() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_logout", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_match_bet() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_match_bet", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_match_odds() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_match_odds", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_mercato() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_mercato", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_monitor() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_monitor", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_myunlocked() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_myunlocked", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_new() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_new", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_noconnection() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_noconnection", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_note() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_note", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_notgoinginplay() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_notgoinginplay", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_notinplay() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_notinplay", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_number_of_sets() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_number_of_sets", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_ok", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_open() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_open", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_open_mkt() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_open_mkt", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_opzioni() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_opzioni", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_other_place() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_other_place", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_overunder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_overunder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_paginaladder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_paginaladder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_palinsesto() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_palinsesto", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_place() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_place", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_player_a_win_a_set() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_player_a_win_a_set", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_player_b_win_a_set() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_player_b_win_a_set", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_pref() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_pref", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_pref_add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_pref_add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_pref_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_pref_gray", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_processors() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("16_processors", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_red_card() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_red_card", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_refree() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_refree", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_refresh", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_rename() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_rename", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_restore_default() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_restore_default", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_save() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_save", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_save_as() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_save_as", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_scomm_multi() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_scomm_multi", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_score() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_score", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_segnale() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_segnale", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_sel_nothing() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_sel_nothing", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_selectall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_selectall", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_set_betting() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_set_betting", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_set_correct_score() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_set_correct_score", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_set_winner() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_set_winner", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Cerca una risorsa localizzata di tipo System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property _16_SOCCER() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_16_SOCCER", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
