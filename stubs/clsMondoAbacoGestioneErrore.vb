' Stand-in for the maker's remote error-reporting component: instead of sending the report to the
' remote service, it appends it to the file GESTIONE_ERRORE_LOG (GestioneErrore.log when unset) and
' returns the answer set in GESTIONE_ERRORE_Y_N ("Y" when unset).
Public Class clsMondoAbacoGestioneErrore
    Public Function GestioneErroreRest_Y_N(Testo As String) As String
        IO.File.AppendAllText(If(Environment.GetEnvironmentVariable("GESTIONE_ERRORE_LOG"), "GestioneErrore.log"), Testo & vbCrLf)
        Return If(Environment.GetEnvironmentVariable("GESTIONE_ERRORE_Y_N"), "Y")
    End Function
End Class
