' Handles a reported error and returns "Y" or "N". One fixed error number only shows a data-server
' warning, and every other error goes to a remote error component whose answer either ends the
' program or yields "Y".
Option Explicit
Module basGestioneErrore
    Public Function GestioneERRORE(Numero As Integer, Descrizione As String, Dadove As String, Optional SenzaMessaggio As Boolean = False) As String
        Dim retVal As String
        Dim GestioneErroreRest_Y_N As String
        Dim PathLocale As String
        ' The caller gets this default "N" for the fixed error number or when the remote call
        ' throws.
        retVal = "N"
        PathLocale = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\MondoAbaco\DI2024\"
        Try

            If Numero = -2147467259 Then
                MsgBox("Attenzione il server dati non è più in linea. Il programma verrà chiuso. (" & Dadove & " " & Descrizione & ").", vbExclamation, "Errore di rete o disco")
                retVal = "N"
            Else
                'controllo se nella gestione remota dell'errore posso visualizzare o meno il messaggio
                Dim GestioneErroreRest As New MondoAbacoGestioneErrore.clsMondoAbacoGestioneErrore
                ' The report joins the program name, the release read from settings (default
                ' "1.0.0"), the caller's location, and the error number with its description,
                ' separated by carriage returns.
                GestioneErroreRest_Y_N = GestioneErroreRest.GestioneErroreRest_Y_N("Programma: DI2024 " & vbCr &
                                                                                    "Rel.: " & GetSetting("DI2024", "Costanti", "Rel", "1.0.0") & vbCr &
                                                                                   "GestioneErrore: " & Dadove & vbCr &
                                                                                   "Errore: " & Numero & ", " & Descrizione)

                ' An "N" answer ends the whole process at once, so nothing is returned.
                If GestioneErroreRest_Y_N = "N" Then
                    retVal = "N"
                    End
                Else
                    retVal = "Y"
                End If


            End If

        Catch appError As Exception

            MsgBox("Errore imprevisto.", MsgBoxStyle.Critical, "Controllo:")

        End Try

        GestioneERRORE = retVal

    End Function
End Module
