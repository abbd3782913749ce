' Stand-in in stubs/ di ScottPlot 4: un renderer semplice, con i soli membri che il programma chiama.
