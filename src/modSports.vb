' Maps the sport IDs used with the imported API module, held as string constants, to display data:
' a localized name, an image-list key, an icon, a fixed display position and a yes/no flag for
' each sport. Each lookup is a Select Case over the same 39 constants. Adding a sport therefore
' needs a new constant, a higher NUMBEROFKNOWNSPORTS, and a case in every function; a function
' without the case silently falls to its default. getOrderedSportID lets callers loop from 0 to
' NUMBEROFKNOWNSPORTS - 1 and pass each ID to the other functions. The functions keep no state of
' their own, and getImageBySportId also reads the ImlFlags image list of frmMain and the
' GLOB_ISTEMASCURO flag.
Imports ModApiBetfair

Public Module modSports

    ''' <summary>
    ''' Declared without an initializer, so it holds Nothing until something assigns it. None of the
    ''' functions in this module read or write it, so its contents never change their results.
    ''' </summary>
    Public listasports As List(Of ListEventTypesResult)

    ''' <summary>
    ''' Every Select Case below compares sport IDs as strings, not numbers, so a value such as "01"
    ''' or " 1" matches no case. All 39 values are distinct, so an ID can hit at most one branch in
    ''' each function.
    ''' </summary>
    Public Const IDSPORT_CALCIO As String = "1"
    Public Const IDSPORT_TENNIS As String = "2"
    Public Const IDSPORT_BASKET As String = "7522"
    Public Const IDSPORT_RUGBY_UNION As String = "5"
    Public Const IDSPORT_FOOT_AM As String = "6423"
    Public Const IDSPORT_CORSECAVALLI As String = "7"
    Public Const IDSPORT_ICEHOCKEY As String = "7524"
    Public Const IDSPORT_GOLF As String = "3"
    Public Const IDSPORT_CRICKET As String = "4"
    Public Const IDSPORT_RUGBY_LEAGUE As String = "1477"
    Public Const IDSPORT_DARTS As String = "3503"
    Public Const IDSPORT_BOXING As String = "6"
    Public Const IDSPORT_VOLLEY As String = "998917"
    Public Const IDSPORT_CYCLING As String = "11"
    Public Const IDSPORT_GREYHOUNDRACING As String = "4339"
    Public Const IDSPORT_MOTOR As String = "8"
    Public Const IDSPORT_WINTER As String = "451485"
    Public Const IDSPORT_POLITICS As String = "2378961"
    Public Const IDSPORT_SPECIALBETS As String = "10"
    Public Const IDSPORT_SNOOKER As String = "6422"
    Public Const IDSPORT_AUSTRALIANRULES As String = "61420"
    Public Const IDSPORT_HANDBALL As String = "468328"
    Public Const IDSPORT_ESPORTS As String = "27454571"
    Public Const IDSPORT_MIXED_MARTIAL_ARTS As String = "26420387"
    Public Const IDSPORT_BASEBALL As String = "7511"
    Public Const IDSPORT_GAELIC As String = "2152880"
    Public Const IDSPORT_OLYMPICS As String = "27589895"
    Public Const IDSPORT_ATHLETICS As String = "3988"
    Public Const IDSPORT_SWIMMING As String = "620576"
    Public Const IDSPORT_BADMINTON As String = "627555"
    Public Const IDSPORT_TABLETENNIS As String = "2593174"
    Public Const IDSPORT_BEACHVOLLEYBALL As String = "2872194"
    Public Const IDSPORT_SURFING As String = "4726642"
    Public Const IDSPORT_WATERPOLO As String = "2901849"
    Public Const IDSPORT_HOCKEY As String = "7523"
    Public Const IDSPORT_CHESS As String = "136332"
    Public Const IDSPORT_POOL As String = "72382"
    Public Const IDSPORT_YACHTING As String = "998916"
    Public Const IDSPORT_CURRENTAFFAIRS As String = "27388198"

    ''' <summary>
    ''' Must equal both the number of IDSPORT_ constants and the number of indexed cases in
    ''' getOrderedSportID (0 through 38). A loop to NUMBEROFKNOWNSPORTS - 1 then visits each sport
    ''' exactly once. A larger value would produce "0" for the extra indices.
    ''' </summary>
    Public Const NUMBEROFKNOWNSPORTS As Integer = 39

    ''' <summary>
    ''' Restituisce il nome dello sport partendo da un ID sport specificato.
    ''' </summary>
    Public Function getSportNameById(ByVal idsport As String) As String
        ' Each name is read from the RisorseBT resource class, so the text follows the resource
        ' culture in use. An ID with no matching case, including the "0" that getOrderedSportID
        ' returns for an out-of-range index, gives an empty string rather than Nothing.
        Select Case idsport
            Case IDSPORT_CALCIO
                Return My.Resources.RisorseBT.NOMESPORT_Calcio

            Case IDSPORT_TENNIS
                Return My.Resources.RisorseBT.NOMESPORT_Tennis

            Case IDSPORT_BASKET
                Return My.Resources.RisorseBT.NOMESPORT_Basket

            Case IDSPORT_RUGBY_UNION
                Return My.Resources.RisorseBT.NOMESPORT_Rugby_Union

            Case IDSPORT_FOOT_AM
                Return My.Resources.RisorseBT.Football_Americano

            Case IDSPORT_CORSECAVALLI
                Return My.Resources.RisorseBT.NOMESPORT_CorseCavalli

            Case IDSPORT_ICEHOCKEY
                Return My.Resources.RisorseBT.NOMESPORT_IceHockey

            Case IDSPORT_GOLF
                Return My.Resources.RisorseBT.NOMESPORT_Golf

            Case IDSPORT_CRICKET
                Return My.Resources.RisorseBT.NOMESPORT_Cricket

            Case IDSPORT_RUGBY_LEAGUE
                Return My.Resources.RisorseBT.NOMESPORT_Rugby_League

            Case IDSPORT_DARTS
                Return My.Resources.RisorseBT.NOMESPORT_Darts

            Case IDSPORT_BOXING
                Return My.Resources.RisorseBT.NOMESPORT_Boxing

            Case IDSPORT_VOLLEY
                Return My.Resources.RisorseBT.NOMESPORT_Volleyball

            Case IDSPORT_CYCLING
                Return My.Resources.RisorseBT.NOMESPORT_Cycling

            Case IDSPORT_GREYHOUNDRACING
                Return My.Resources.RisorseBT.NOMESPORT_Greyhound

            Case IDSPORT_MOTOR
                Return My.Resources.RisorseBT.NOMESPORT_Motor

            Case IDSPORT_WINTER
                Return My.Resources.RisorseBT.NOMESPORT_Winter

            Case IDSPORT_POLITICS
                Return My.Resources.RisorseBT.NOMESPORT_Politics

            Case IDSPORT_SPECIALBETS
                Return My.Resources.RisorseBT.NOMESPORT_SpecialBets

            Case IDSPORT_SNOOKER
                Return My.Resources.RisorseBT.NOMESPORT_Snooker

            Case IDSPORT_AUSTRALIANRULES
                Return My.Resources.RisorseBT.NOMESPORT_Australian_Rules

            Case IDSPORT_HANDBALL
                Return My.Resources.RisorseBT.NOMESPORT_Handball

            Case IDSPORT_ESPORTS
                Return My.Resources.RisorseBT.NOMESPORT_Esports

            Case IDSPORT_MIXED_MARTIAL_ARTS
                Return My.Resources.RisorseBT.NOMESPORT_MixMartArts

            Case IDSPORT_BASEBALL
                Return My.Resources.RisorseBT.NOMESPORT_Baseball

            Case IDSPORT_GAELIC
                Return My.Resources.RisorseBT.NOMESPORT_Gaelic_Games

            Case IDSPORT_OLYMPICS
                Return My.Resources.RisorseBT.NOMESPORT_Olympics

            Case IDSPORT_ATHLETICS
                Return My.Resources.RisorseBT.NOMESPORT_Athletics

            Case IDSPORT_SWIMMING
                Return My.Resources.RisorseBT.NOMESPORT_Swimming

            Case IDSPORT_BADMINTON
                Return My.Resources.RisorseBT.NOMESPORT_Badminton

            Case IDSPORT_TABLETENNIS
                Return My.Resources.RisorseBT.NOMESPORT_TableTennis

            Case IDSPORT_BEACHVOLLEYBALL
                Return My.Resources.RisorseBT.NOMESPORT_BeachVolleyball

            Case IDSPORT_SURFING
                Return My.Resources.RisorseBT.NOMESPORT_Surfing

            Case IDSPORT_WATERPOLO
                Return My.Resources.RisorseBT.NOMESPORT_WaterPolo

            Case IDSPORT_HOCKEY
                Return My.Resources.RisorseBT.NOMESPORT_Hockey

            Case IDSPORT_CHESS
                Return My.Resources.RisorseBT.NOMESPORT_Chess

            Case IDSPORT_POOL
                Return My.Resources.RisorseBT.NOMESPORT_Pool

            Case IDSPORT_YACHTING
                Return My.Resources.RisorseBT.NOMESPORT_Yachting

            Case IDSPORT_CURRENTAFFAIRS
                Return My.Resources.RisorseBT.NOMESPORT_CurrentAffairs

            Case Else
                ' Unknown IDs yield "" here, while getImageKeyBySportID and getImageBySportId
                ' yield Nothing. Code that handles the results of all three the same way must test
                ' for both.
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Sets the display order of the sports by position. Index 0 gives IDSPORT_CALCIO ("1") and
    ''' index 38 gives IDSPORT_CURRENTAFFAIRS ("27388198"). The order follows the declaration order
    ''' of the constants, so iterating from 0 to NUMBEROFKNOWNSPORTS - 1 yields the IDs in that same
    ''' sequence.
    ''' </summary>
    Public Function getOrderedSportID(indice As Integer) As String
        Select Case indice
            Case 0 : Return IDSPORT_CALCIO
            Case 1 : Return IDSPORT_TENNIS
            Case 2 : Return IDSPORT_BASKET
            Case 3 : Return IDSPORT_RUGBY_UNION
            Case 4 : Return IDSPORT_FOOT_AM
            Case 5 : Return IDSPORT_CORSECAVALLI
            Case 6 : Return IDSPORT_ICEHOCKEY
            Case 7 : Return IDSPORT_GOLF
            Case 8 : Return IDSPORT_CRICKET
            Case 9 : Return IDSPORT_RUGBY_LEAGUE
            Case 10 : Return IDSPORT_DARTS
            Case 11 : Return IDSPORT_BOXING
            Case 12 : Return IDSPORT_VOLLEY
            Case 13 : Return IDSPORT_CYCLING
            Case 14 : Return IDSPORT_GREYHOUNDRACING
            Case 15 : Return IDSPORT_MOTOR
            Case 16 : Return IDSPORT_WINTER
            Case 17 : Return IDSPORT_POLITICS
            Case 18 : Return IDSPORT_SPECIALBETS
            Case 19 : Return IDSPORT_SNOOKER
            Case 20 : Return IDSPORT_AUSTRALIANRULES
            Case 21 : Return IDSPORT_HANDBALL
            Case 22 : Return IDSPORT_ESPORTS
            Case 23 : Return IDSPORT_MIXED_MARTIAL_ARTS
            Case 24 : Return IDSPORT_BASEBALL
            Case 25 : Return IDSPORT_GAELIC
            Case 26 : Return IDSPORT_OLYMPICS
            Case 27 : Return IDSPORT_ATHLETICS
            Case 28 : Return IDSPORT_SWIMMING
            Case 29 : Return IDSPORT_BADMINTON
            Case 30 : Return IDSPORT_TABLETENNIS
            Case 31 : Return IDSPORT_BEACHVOLLEYBALL
            Case 32 : Return IDSPORT_SURFING
            Case 33 : Return IDSPORT_WATERPOLO
            Case 34 : Return IDSPORT_HOCKEY
            Case 35 : Return IDSPORT_CHESS
            Case 36 : Return IDSPORT_POOL
            Case 37 : Return IDSPORT_YACHTING
            Case 38 : Return IDSPORT_CURRENTAFFAIRS
            ' Any index outside 0..38, negative ones included, returns "0". No constant has that
            ' value, so getSportNameById("0") gives "", getImageKeyBySportID and getImageBySportId
            ' give Nothing, and getNazioniSupportateBySportID gives True.
            Case Else : Return CStr(0)
        End Select
    End Function

    ''' <summary>
    ''' Restituisce la chiave dell'immagine associata allo sport richiesto
    ''' </summary>
    Public Function getImageKeyBySportID(ByVal idsport As String) As String
        ' For every sport except the first three, the keys returned here match the keys that
        ' getImageBySportId looks up in frmMain.ImlFlags; that function takes the first three
        ' icons from resources instead. A key does not always repeat its constant's name:
        ' IDSPORT_CORSECAVALLI gives "HORSERACING" and IDSPORT_MIXED_MARTIAL_ARTS ("26420387")
        ' gives "MARTARTS". Renaming a key means changing both functions and the image list entry
        ' together.
        Select Case idsport
            Case IDSPORT_CALCIO
                Return "CALCIO"

            Case IDSPORT_TENNIS
                Return "TENNIS"

            Case IDSPORT_BASKET
                Return "BASKET"

            Case IDSPORT_RUGBY_UNION
                Return "RUGBY"

            Case IDSPORT_FOOT_AM
                Return "FOOTBALLAM"

            Case IDSPORT_CORSECAVALLI
                Return "HORSERACING"

            Case IDSPORT_ICEHOCKEY
                Return "ICEHOCKEY"

            Case IDSPORT_GOLF
                Return "GOLF"

            Case IDSPORT_CRICKET
                Return "CRICKET"

            Case IDSPORT_RUGBY_LEAGUE
                Return "RUGBY_LEAGUE"

            Case IDSPORT_DARTS
                Return "DARTS"

            Case IDSPORT_BOXING
                Return "BOXING"

            Case IDSPORT_VOLLEY
                Return "VOLLEY"

            Case IDSPORT_CYCLING
                Return "CYCLING"

            Case IDSPORT_GREYHOUNDRACING
                Return "GREYHOUND"

            Case IDSPORT_MOTOR
                Return "MOTOR"

            Case IDSPORT_WINTER
                Return "WINTER"

            Case IDSPORT_POLITICS
                Return "POLITICS"

            Case IDSPORT_SPECIALBETS
                Return "SPECIALBETS"

            Case IDSPORT_SNOOKER
                Return "SNOOKER"

            Case IDSPORT_AUSTRALIANRULES
                Return "AUSTRALIAN_RULES"

            Case IDSPORT_HANDBALL
                Return "HANDBALL"

            Case IDSPORT_ESPORTS
                Return "ESPORTS"

            Case IDSPORT_MIXED_MARTIAL_ARTS
                Return "MARTARTS"

            Case IDSPORT_BASEBALL
                Return "BASEBALL"

            Case IDSPORT_GAELIC
                Return "GAELIC"

            Case IDSPORT_OLYMPICS
                Return "OLYMPICS"

            Case IDSPORT_ATHLETICS
                Return "ATHLETICS"

            Case IDSPORT_SWIMMING
                Return "SWIMMING"

            Case IDSPORT_BADMINTON
                Return "BADMINTON"

            Case IDSPORT_TABLETENNIS
                Return "TABLETENNIS"

            Case IDSPORT_BEACHVOLLEYBALL
                Return "BEACHVOLLEY"

            Case IDSPORT_SURFING
                Return "SURFING"

            Case IDSPORT_WATERPOLO
                Return "WATERPOLO"

            Case IDSPORT_HOCKEY
                Return "HOCKEY"

            Case IDSPORT_CHESS
                Return "CHESS"

            Case IDSPORT_POOL
                Return "POOL"

            Case IDSPORT_YACHTING
                Return "YACHTING"

            Case IDSPORT_CURRENTAFFAIRS
                Return "CURRENTAFFAIRS"
            Case Else
                ' Returning Nothing rather than "" lets callers tell an unknown ID apart from a
                ' real key before they use the result.
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' The first three sports take their icons from RisorseBT resources, and all the others come
    ''' from the ImlFlags image list of frmMain by string key, using the same keys as
    ''' getImageKeyBySportID. The image list must therefore hold those keys when this runs. A key
    ''' the collection lacks returns Nothing, the same result an unknown ID gives in Case Else.
    ''' </summary>
    Public Function getImageBySportId(ByVal sportid As String) As Image
        Select Case sportid
            Case modSports.IDSPORT_CALCIO : Return My.Resources.RisorseBT._16_SOCCER
            Case modSports.IDSPORT_TENNIS : Return My.Resources.RisorseBT._16_tennis
            Case modSports.IDSPORT_BASKET : Return My.Resources.RisorseBT._16_basketball
            Case modSports.IDSPORT_RUGBY_UNION : Return frmMain.ImlFlags.Images("RUGBY")
            Case modSports.IDSPORT_FOOT_AM : Return frmMain.ImlFlags.Images("FOOTBALLAM")
            Case modSports.IDSPORT_CORSECAVALLI : Return frmMain.ImlFlags.Images("HORSERACING")
            Case modSports.IDSPORT_ICEHOCKEY : Return frmMain.ImlFlags.Images("ICEHOCKEY")
            Case modSports.IDSPORT_GOLF : Return frmMain.ImlFlags.Images("GOLF")
            Case modSports.IDSPORT_CRICKET : Return frmMain.ImlFlags.Images("CRICKET")
            Case modSports.IDSPORT_RUGBY_LEAGUE : Return frmMain.ImlFlags.Images("RUGBY_LEAGUE")
            Case modSports.IDSPORT_DARTS : Return frmMain.ImlFlags.Images("DARTS")
            Case modSports.IDSPORT_BOXING : Return frmMain.ImlFlags.Images("BOXING")
            Case modSports.IDSPORT_VOLLEY : Return frmMain.ImlFlags.Images("VOLLEY")
            ' When GLOB_ISTEMASCURO is True, four icons (cycling, greyhound racing, politics and
            ' mixed martial arts) are passed through InvertImageColors before being returned. All
            ' other icons come back unchanged whatever the flag is. Each of these lines repeats
            ' the lookup in both branches of If, but If evaluates only the branch it selects, so
            ' the image list is read once per call.
            Case modSports.IDSPORT_CYCLING : Return If(GLOB_ISTEMASCURO, InvertImageColors(frmMain.ImlFlags.Images("CYCLING")), frmMain.ImlFlags.Images("CYCLING"))
            Case modSports.IDSPORT_GREYHOUNDRACING : Return If(GLOB_ISTEMASCURO, InvertImageColors(frmMain.ImlFlags.Images("GREYHOUND")), frmMain.ImlFlags.Images("GREYHOUND"))
            Case modSports.IDSPORT_MOTOR : Return frmMain.ImlFlags.Images("MOTOR")
            Case modSports.IDSPORT_WINTER : Return frmMain.ImlFlags.Images("WINTER")
            Case modSports.IDSPORT_POLITICS : Return If(GLOB_ISTEMASCURO, InvertImageColors(frmMain.ImlFlags.Images("POLITICS")), frmMain.ImlFlags.Images("POLITICS"))
            Case modSports.IDSPORT_SPECIALBETS : Return frmMain.ImlFlags.Images("SPECIALBETS")
            Case modSports.IDSPORT_SNOOKER : Return frmMain.ImlFlags.Images("SNOOKER")
            Case modSports.IDSPORT_AUSTRALIANRULES : Return frmMain.ImlFlags.Images("AUSTRALIAN_RULES")
            Case modSports.IDSPORT_HANDBALL : Return frmMain.ImlFlags.Images("HANDBALL")
            Case modSports.IDSPORT_ESPORTS : Return frmMain.ImlFlags.Images("ESPORTS")
            Case modSports.IDSPORT_MIXED_MARTIAL_ARTS : Return If(GLOB_ISTEMASCURO, InvertImageColors(frmMain.ImlFlags.Images("MARTARTS")), frmMain.ImlFlags.Images("MARTARTS"))
            Case modSports.IDSPORT_BASEBALL : Return frmMain.ImlFlags.Images("BASEBALL")
            Case modSports.IDSPORT_GAELIC : Return frmMain.ImlFlags.Images("GAELIC")
            Case modSports.IDSPORT_OLYMPICS : Return frmMain.ImlFlags.Images("OLYMPICS")
            Case modSports.IDSPORT_ATHLETICS : Return frmMain.ImlFlags.Images("ATHLETICS")
            Case modSports.IDSPORT_SWIMMING : Return frmMain.ImlFlags.Images("SWIMMING")
            Case modSports.IDSPORT_BADMINTON : Return frmMain.ImlFlags.Images("BADMINTON")
            Case modSports.IDSPORT_TABLETENNIS : Return frmMain.ImlFlags.Images("TABLETENNIS")
            Case modSports.IDSPORT_BEACHVOLLEYBALL : Return frmMain.ImlFlags.Images("BEACHVOLLEY")
            Case modSports.IDSPORT_SURFING : Return frmMain.ImlFlags.Images("SURFING")
            Case modSports.IDSPORT_WATERPOLO : Return frmMain.ImlFlags.Images("WATERPOLO")
            Case modSports.IDSPORT_HOCKEY : Return frmMain.ImlFlags.Images("HOCKEY")
            Case modSports.IDSPORT_CHESS : Return frmMain.ImlFlags.Images("CHESS")
            Case modSports.IDSPORT_POOL : Return frmMain.ImlFlags.Images("POOL")
            Case modSports.IDSPORT_YACHTING : Return frmMain.ImlFlags.Images("YACHTING")
            Case modSports.IDSPORT_CURRENTAFFAIRS : Return frmMain.ImlFlags.Images("CURRENTAFFAIRS")
            Case Else : Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Returns False for the 24 sports listed in the first Case and True for the other 15 known
    ''' sports. An unrecognized ID, including the "0" from getOrderedSportID, also falls to Case
    ''' Else and gets True. A new sport that is not added to this list is therefore treated like
    ''' IDSPORT_CALCIO rather than IDSPORT_TENNIS.
    ''' </summary>
    Public Function getNazioniSupportateBySportID(ByVal sportid As String) As Boolean
        Select Case sportid
            ' Example: IDSPORT_TENNIS ("2") is in this list and gives False, while IDSPORT_CRICKET
            ' ("4") is not and gives True. Adding an ID here flips its result from True to False.
            Case IDSPORT_BASKET,
                    IDSPORT_RUGBY_UNION,
                    IDSPORT_FOOT_AM,
                    IDSPORT_ICEHOCKEY,
                    IDSPORT_GOLF,
                    IDSPORT_BOXING,
                    IDSPORT_VOLLEY, IDSPORT_WINTER, IDSPORT_SPECIALBETS, IDSPORT_SNOOKER, IDSPORT_AUSTRALIANRULES, IDSPORT_HANDBALL, IDSPORT_ESPORTS, IDSPORT_MIXED_MARTIAL_ARTS, IDSPORT_BASEBALL, IDSPORT_TENNIS, IDSPORT_ATHLETICS, IDSPORT_BADMINTON, IDSPORT_SWIMMING, IDSPORT_WATERPOLO, IDSPORT_SURFING, IDSPORT_CHESS, IDSPORT_POOL, IDSPORT_CURRENTAFFAIRS
                Return False
            Case Else
                Return True
        End Select
    End Function

End Module
