' Plain stand-in for the outside programs that OBVITO's main window starts and that cannot be had
' here: the updater SKUPDATE.exe (MnuOfflineUpDate, MnuOnlineUpDate), the transaction import
' TagImport.EXE (MnuImportTransactions), the database set-up SKDATASETUP.EXE (MnuSetup) and
' WinRAR.exe, which unpacks the downloaded update (LinkLabel1, LinkLabel2). OBVITO's build copies
' this one program under each of those names beside OBVITO.exe. It says which program it stands
' for and ends: it updates, imports, sets up and unpacks nothing.
Module StandIn
    Function Main(ByVal args() As String) As Integer
        Console.WriteLine(IO.Path.GetFileName(Environment.GetCommandLineArgs()(0)) & ": a plain stand-in for an outside program that cannot be had here. It does nothing and ends." & If(args.Length > 0, " Arguments: " & String.Join(" ", args), ""))
        Return 0
    End Function
End Module
