''' <summary>
''' Checks the answer GestioneERRORE returns and what it appends to the report log. The constructor
''' points GESTIONE_ERRORE_LOG at a new temporary file, so each test reads only its own report. The
''' N-answer test runs the built program as a child process, which inherits that variable.
''' </summary>
Public Class GestioneErroreTests
    Private ReadOnly Log As String = IO.Path.GetTempFileName()

    Sub New()
        Environment.SetEnvironmentVariable("GESTIONE_ERRORE_LOG", Log)
    End Sub

    <Fact>
    Sub ErroreOrdinarioRisponde_Y_ESegnala()
        Assert.Equal("Y", GestioneERRORE(5, "Chiamata di routine non valida", "frmMain.Load"))
        ' The report's lines are separated by vbCr. The final vbCrLf comes from the append.
        Assert.Equal("Programma: DI2024 " & vbCr & "Rel.: 1.0.0" & vbCr & "GestioneErrore: frmMain.Load" & vbCr &
                     "Errore: 5, Chiamata di routine non valida" & vbCrLf, IO.File.ReadAllText(Log))
    End Sub

    <Fact>
    Sub Risposta_N_ChiudeIlProgramma()
        Dim Avvio As New ProcessStartInfo("mono", "DichiarazioniIntento2024.exe 5 Errore frmMain.Load") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Avvio.EnvironmentVariables("GESTIONE_ERRORE_Y_N") = "N"
        ' With an N answer the program ends before Main prints anything, yet the report is still
        ' logged.
        Assert.Equal("", Process.Start(Avvio).StandardOutput.ReadToEnd())
        Assert.Contains("Errore: 5, Errore", IO.File.ReadAllText(Log))
    End Sub

    <Fact>
    Sub ServerDatiFuoriLineaOSegnalazioneFallitaRisponde_N()
        ' Closes the first open form on each tick, so a form shown during the call cannot block
        ' the test.
        Dim Chiudi As New Windows.Forms.Timer With {.Enabled = True}
        AddHandler Chiudi.Tick, Sub() Windows.Forms.Application.OpenForms(0).Close()
        Assert.Equal("N", GestioneERRORE(-2147467259, "Rete", "frmMain.Load"))
        ' For this code the answer is N and nothing is logged.
        Assert.Equal("", IO.File.ReadAllText(Log))
        ' A folder that does not exist makes the append fail, and the answer is then N.
        Environment.SetEnvironmentVariable("GESTIONE_ERRORE_LOG", "/cartella/mancante.log")
        Assert.Equal("N", GestioneERRORE(5, "Errore", "frmMain.Load"))
    End Sub
End Class
