Imports Spesometro2016.My

' The program as a test drives it: its database opened by its own start (ApriDatabase) in a temp
' folder, message boxes answered and dialogs driven from a WinForms timer, commands clicked on the
' program's own bars. One instance per test; Dispose closes what the test opened.
Public Class Programma
    Implements IDisposable

    Public ReadOnly Cartella As String = IO.Path.Combine(IO.Path.GetTempPath(), "Spesometro2016_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Messaggi As New List(Of String)
    Private ReadOnly Risposte As New Queue(Of DialogResult)
    Private ReadOnly Dialoghi As New List(Of KeyValuePair(Of String, Action(Of Form)))
    Private ReadOnly Gestite As New HashSet(Of Form)
    Private ReadOnly Timer As New Timer With {.Interval = 50}
    Private ReadOnly Vecchia As String = GetSetting("Spesometro2016", "Costanti", "Connessione", "")
    ''' <summary>Run with the text of each message box as it shows, before it is answered.</summary>
    Public AlMessaggio As Action(Of String)

    Public Sub New()
        IO.Directory.CreateDirectory(Cartella)
        ' Mono's file dialogs open on the desktop and won't close while its folder is missing.
        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Desktop))
        SaveSetting("Spesometro2016", "Costanti", "Connessione", IO.Path.Combine(Cartella, "dati.db"))
        MyApplication.ApriDatabase()
        ' As at the start: no company chosen yet, so none linked to another program (no import offers).
        Spesometro2016.basModulo.AziendaAbaco = False
        Spesometro2016.basModulo.AziendaGestionale = False
        Spesometro2016.basModulo.AziendaParcellazione = False
        AddHandler Timer.Tick, AddressOf Rispondi
        Timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Dispose()
        For Each Finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Finestra.Dispose()
        Next
        Spesometro2016.basModulo.Base.Close()
        If Vecchia = "" Then DeleteSetting("Spesometro2016", "Costanti", "Connessione") Else SaveSetting("Spesometro2016", "Costanti", "Connessione", Vecchia)
        Try
            IO.Directory.Delete(Cartella, True)
        Catch
        End Try
    End Sub

    ''' <summary>The answers (Yes, No, OK …) to the next message boxes, in order; OK or Yes once they run out.</summary>
    Public Sub Risposta(ByVal ParamArray Esiti() As DialogResult)
        For Each Esito As DialogResult In Esiti
            Risposte.Enqueue(Esito)
        Next
    End Sub

    ''' <summary>What to do with the next form of type T that shows (once).</summary>
    Public Sub Quando(Of T As Form)(ByVal Azione As Action(Of T))
        Quando(GetType(T).Name, Sub(f) Azione(DirectCast(f, T)))
    End Sub

    ''' <summary>The same for a form known by its type name (e.g. Mono's file dialog).</summary>
    Public Sub Quando(ByVal NomeTipo As String, ByVal Azione As Action(Of Form))
        Dialoghi.Add(New KeyValuePair(Of String, Action(Of Form))(NomeTipo, Azione))
    End Sub

    ''' <summary>What to answer the next file dialog (open or save): the file's full name, then its OK button.</summary>
    Public Sub File(ByVal Nome As String)
        Quando("DialogForm", Sub(f)
                                 Dim Dialogo As Object = Campo(f, GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic), "owner")
                                 DirectCast(Campo(Dialogo, GetType(FileDialog), "fileNameComboBox"), ComboBox).Text = Nome
                                 DirectCast(Campo(Dialogo, GetType(FileDialog), "openSaveButton"), Button).PerformClick()
                             End Sub)
    End Sub

    Private Shared Function Campo(ByVal Oggetto As Object, ByVal Tipo As Type, ByVal Nome As String) As Object
        Return Tipo.GetField(Nome, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Oggetto)
    End Function

    Private Sub Rispondi(ByVal sender As Object, ByVal e As EventArgs)
        ' A dialog hidden after its ShowDialog (the program's default instance) may show again.
        Gestite.RemoveWhere(Function(f) Not f.Visible)
        For Each Finestra As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not Finestra.Visible OrElse Gestite.Contains(Finestra) Then Continue For
            If Finestra.GetType().Name = "MessageBoxForm" Then
                Gestite.Add(Finestra)
                Messaggi.Add(CStr(Campo(Finestra, Finestra.GetType(), "msgbox_text")))
                If AlMessaggio IsNot Nothing Then AlMessaggio(Messaggi.Last())
                Dim Pulsanti As List(Of Button) = Finestra.Controls.OfType(Of Button)().ToList()
                Dim Esito As DialogResult = If(Risposte.Count > 0, Risposte.Dequeue(), DialogResult.OK)
                Dim Pulsante As Button = If(Pulsanti.FirstOrDefault(Function(b) b.Text.Replace("&", "") = Esito.ToString()), Pulsanti.First())
                Finestra.BeginInvoke(New Action(AddressOf Pulsante.PerformClick))
                Exit For
            End If
            Dim Voce As KeyValuePair(Of String, Action(Of Form)) = Dialoghi.FirstOrDefault(Function(d) d.Key = Finestra.GetType().Name)
            If Voce.Key IsNot Nothing Then
                Dialoghi.Remove(Voce)
                Gestite.Add(Finestra)
                Dim f As Form = Finestra
                Dim Azione As Action(Of Form) = Voce.Value
                Finestra.BeginInvoke(New Action(Sub() Azione(f)))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>Runs the message loop until the condition holds (at most ten seconds).</summary>
    Public Shared Sub Attendi(ByVal Condizione As Func(Of Boolean))
        Dim Fine As Date = Now.AddSeconds(10)
        Do Until Condizione()
            If Now > Fine Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Clicks the command with that key on the form's command bars, as the user does.</summary>
    Public Shared Sub Comando(ByVal Finestra As Form, ByVal Chiave As String)
        Dim Voce As ToolStripItem = Voci(Finestra).First(Function(v) TypeOf v.Tag Is Janus.Windows.UI.CommandBars.UICommand AndAlso
                                                                    DirectCast(v.Tag, Janus.Windows.UI.CommandBars.UICommand).Key = Chiave AndAlso v.Enabled)
        Voce.PerformClick()
    End Sub

    Private Shared Iterator Function Voci(ByVal Contenitore As Control) As IEnumerable(Of ToolStripItem)
        For Each c As Control In Contenitore.Controls
            If TypeOf c Is ToolStrip Then
                For Each v As ToolStripItem In Tutte(DirectCast(c, ToolStrip).Items)
                    Yield v
                Next
            End If
            For Each v As ToolStripItem In Voci(c)
                Yield v
            Next
        Next
    End Function

    Private Shared Iterator Function Tutte(ByVal Elenco As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        For Each v As ToolStripItem In Elenco
            Yield v
            If TypeOf v Is ToolStripDropDownItem Then
                For Each w As ToolStripItem In Tutte(DirectCast(v, ToolStripDropDownItem).DropDownItems)
                    Yield w
                Next
            End If
        Next
    End Function

    ''' <summary>A query on the program's database, for checks.</summary>
    Public Shared Function Leggi(ByVal Sql As String) As ADODB.Recordset
        Dim rs As New ADODB.Recordset
        rs.Open(Sql, Spesometro2016.basModulo.Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Return rs
    End Function
End Class
