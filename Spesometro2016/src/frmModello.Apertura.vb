' Fills the model form's header with the selected company's data on load, and decides what happens
' when the form closes. Load reads the company's row from AB_AZIENDE through the shared Base
' connection and shows the import command only when AziendaAbaco is set. On close, when
' ControllaUscita is set, the user is asked to save, and ControllaDati must pass before Salva
' runs. The form then opens the telematic sending form if InviaFile is set, otherwise the model
' management form, and disposes itself.
Imports ADODB
Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

    Private Sub frmModello_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ControllaUscita = True Then
            ' Yes validates and saves, No closes without saving, and Cancel keeps the form open.
            Select Case MsgBox("Salvo le modifiche?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, Me.Text)
                Case vbYes
                    If ControllaDati() Then
                        Salva()
                        If InviaFile = True Then
                            frmInvioTelematico.Show()
                        Else
                            frmGestioneModello.Show()
                        End If
                        On Error Resume Next
                        Me.Dispose()
                        On Error GoTo 0
                    Else
                        ' Failed validation cancels the close so the user can correct the data,
                        ' and nothing is saved.
                        e.Cancel = True
                        Exit Sub
                    End If
                Case vbNo
                Case vbCancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
        ' Reached when no confirmation is needed or the user chose No, so the next form opens
        ' without a save.
        If InviaFile = True Then
            frmInvioTelematico.Show()
        Else
            frmGestioneModello.Show()
        End If
        On Error Resume Next
        Me.Dispose()
        On Error GoTo 0
    End Sub

    Private Sub frmModello_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo errori
        tabModello.TabIndex = 0

        Dim rsAz As New Recordset

        If CodAnaAzienda <> "" Then
            If AziendaAbaco = True Then
                uiCommandManagerStandard.Commands("cmdImportDaAbaco").Visible = Janus.Windows.UI.InheritableBoolean.True
            End If
            ' Single quotes in the code are doubled so the value stays inside the SQL string
            ' literal.
            rsAz.Open("SELECT * FROM AB_AZIENDE WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "'", Base, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            If rsAz.EOF = False Then
                If IsDBNull(rsAz.Fields("CF").Value) = False Then lblCodiceFiscale.Text = rsAz.Fields("CF").Value
                If IsDBNull(rsAz.Fields("PARTITAIVA").Value) = False Then lblPartitaIVA.Text = rsAz.Fields("PARTITAIVA").Value
                If IsDBNull(rsAz.Fields("Persona").Value) = False Then
                    ' For individuals the name is surname then first name, so COGNOME "Rossi" and
                    ' NOME "Mario" give "Rossi Mario"; otherwise RS is used.
                    If rsAz.Fields("Persona").Value = True Then
                        If IsDBNull(rsAz.Fields("COGNOME").Value) = False Then lblRagioneSociale.Text = rsAz.Fields("COGNOME").Value
                        If IsDBNull(rsAz.Fields("NOME").Value) = False Then lblRagioneSociale.Text = lblRagioneSociale.Text & " " & rsAz.Fields("NOME").Value
                    Else
                        If IsDBNull(rsAz.Fields("RS").Value) = False Then lblRagioneSociale.Text = rsAz.Fields("RS").Value
                    End If
                End If
                Me.stbPanelLeftAna.Text = lblRagioneSociale.Text
                If IsDBNull(rsAz.Fields("INTERMEDIARIOCF").Value) = False Then lblINTERMEDIARIOCF.Text = rsAz.Fields("INTERMEDIARIOCF").Value
                If IsDBNull(rsAz.Fields("INTERMEDIARIONCAF").Value) = False Then lblINTERMEDIARIONCAF.Text = rsAz.Fields("INTERMEDIARIONCAF").Value
                If IsDBNull(rsAz.Fields("INTERMEDIARIORS").Value) = False Then lblINTERMEDIARIORS.Text = rsAz.Fields("INTERMEDIARIORS").Value
            End If
            rsAz.Close()
        End If

        Exit Sub
errori:
        ' Unless GestioneERRORE returns "N", execution resumes after the failing statement;
        ' otherwise an open recordset is closed before leaving.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " frmModello_Load", False) <> "N" Then Resume Next
        If rsAz IsNot Nothing AndAlso rsAz.State = ObjectStateEnum.adStateOpen Then rsAz.Close()
    End Sub

End Class
