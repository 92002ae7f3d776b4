' Routes a ZallaFen gestionale import request by its data-type code, running the detailed import
' only for "D" and showing a message box for the other listed codes.
Imports System.Data.OleDb
Imports ADODB
Imports AllSKey_6T4Z
Imports ChilkatDll
Imports DllModello2016_VB_2013.Modello2016
Imports ZallaFenGestioneErrore
Imports RegistrazioneSpesometro2016
Imports Spesometro2016.basModulo
Imports System.Data.SqlClient

Partial Module basImportaZallaFen
#Region "IMPORTA ZALLAFEN GESTIONALE"
    Sub ImportaAbacoGestionale(ByVal TipoDati_A_D_BL_SE As String)
        ' A code matching no Case falls through with no action but still reaches Messaggio.
        Select Case TipoDati_A_D_BL_SE
            Case "A"
                MsgBox("Il programma importa solo i dati dei quadri analitici (FE - FR -NE - DF - FN - TU - SE)", MsgBoxStyle.Information, "Controllo:")
                ' "A" is the only case that returns before Messaggio.
                Exit Sub
            Case "BL"
                MsgBox("Casistica non gestita!", MsgBoxStyle.Exclamation, "ZallaFen Gestionale")
            Case "D"
                ImportaDettagliato()
            Case "SE"
                MsgBox("Casistica non gestita!", MsgBoxStyle.Exclamation, "ZallaFen Gestionale")
        End Select

        Messaggio()

    End Sub

#End Region
End Module
