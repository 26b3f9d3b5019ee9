''' <summary>
''' Passes the first three command-line arguments to GestioneERRORE and prints its answer.
''' </summary>
Module basMain
    Sub Main(args As String())
        Console.WriteLine(GestioneERRORE(args(0), args(1), args(2)))
    End Sub
End Module
