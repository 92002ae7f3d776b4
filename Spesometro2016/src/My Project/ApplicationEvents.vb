Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            ApriDatabase()
            Conversioni()
        End Sub

        ''' <summary>
        ''' Opens the program's database, whose path is the setting Spesometro2016\Costanti\Connessione
        ''' (by default dati.db beside the program, where the build also puts Modelli\Pagine). A missing
        ''' file is created from the schema script dati.sql shipped beside the program.
        ''' </summary>
        Friend Shared Sub ApriDatabase()
            CartellaDtb = GetSetting("Spesometro2016", "Costanti", "Connessione", IO.Path.Combine(My.Application.Info.DirectoryPath, "dati.db"))
            Dim Nuovo As Boolean = Not IO.File.Exists(CartellaDtb)
            ConnessioneVista = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CartellaDtb & ";"
            Base = New ADODB.Connection
            Base.ConnectionString = ConnessioneVista
            Base.Open()
            If Nuovo Then Base.Execute(IO.File.ReadAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "dati.sql")))
        End Sub
    End Class
End Namespace
