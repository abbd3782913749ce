' Sostituto in stubs/ della libreria client dello stream Exchange di Betfair
' (Betfair.ESAClient e Betfair.ESASwagger), che nessun registro distribuisce.
