''' <summary>
''' Routes every reported error to one of two outcomes. A fixed error number gets an offline-server
''' notice and N. Any other error is sent to an external reporting component, whose Y/N reply
''' decides whether the caller resumes or the process ends at once.
''' </summary>
Module basGestioneErrore
    Function GestioneERRORE(ByVal Numero As Integer, ByVal Descrizione As String, ByVal Dadove As String, Optional ByVal SenzaMessaggio As Boolean = False) As String
        Dim Resp As String = "N"
        Dim sDir As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\ZallaFen\Spesometro2016\"
        Try
            If Numero = -2147467259 Then
                If Not SenzaMessaggio Then MsgBox("Attenzione il server dati non è più in linea. Il programma verrà chiuso. (" & Dadove & " " & Descrizione & ").", MsgBoxStyle.Exclamation + MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly, "Errore di rete o disco")
                Resp = "N"
            Else
                Dim Gestore As New ZallaFenGestioneErrore.clsZallaFenGestioneErrore()
                Dim Config As String = GetSetting("Spesometro2016", "Costanti", "Rel", "1.0.0")
                Resp = Gestore.GestioneErroreRest_Y_N("Programma: Spesometro 2016 " & vbCr & "Rel.: " & Config & vbCr & "GestioneErrore: " & Dadove & vbCr & "Errore: " & Numero & ", " & Descrizione & "")
                ' An N reply terminates the application with End, so callers receive N only from
                ' the offline path or from the Catch path.
                If Resp = "N" Then
                    Resp = "N"
                    End
                Else
                    Resp = "Y"
                End If

            End If
        Catch ex As Exception
            ' A failure anywhere in the reporting path lands here, and Resp keeps its initial N.
            If Not SenzaMessaggio Then MsgBox("Errore imprevisto.", MsgBoxStyle.Critical, "Controllo:")
        End Try

        Return Resp
    End Function
End Module
