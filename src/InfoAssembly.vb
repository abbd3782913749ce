' Attributi dell'assembly: i membri Friend (controlli dei form, funzioni dei moduli) sono visibili
' anche al progetto dei test (tests/SyriRen.Tests), che li usa come li usa il programma.
Imports System.Runtime.CompilerServices

<Assembly: InternalsVisibleTo("SyriRen.Tests")>
