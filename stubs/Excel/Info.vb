' Stand-in in stubs/ di Microsoft.Office.Interop.Excel: Excel è un programma ospite che qui non gira.
