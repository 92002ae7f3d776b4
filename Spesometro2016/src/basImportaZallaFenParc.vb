' Dispatches an import by data type code: only "D" runs the detailed import, "A" stops with a
' notice, and "BL" or "SE" only show a warning.
Partial Module basImportaZallaFenParc
    Public Sub ImportaAbacoParcellazione(ByVal TipoDati_A_D_BL_SE As String)
        Select Case TipoDati_A_D_BL_SE
            Case "A"                'importa i riepiloghi
                MsgBox("Il programma importa solo i dati dei quadri analitici (FE - FR -NE - DF - FN - TU - SE)", MsgBoxStyle.Information, "Controllo:")
                Exit Sub
            Case "BL"
                MsgBox("Casistica non gestita!", MsgBoxStyle.Exclamation, "Norvento Parcellazione")

            Case "D"                'importa il dettagliato
                ImportaDettagliato()

            Case "SE"
                MsgBox("Casistica non gestita!", MsgBoxStyle.Exclamation, "Norvento Parcellazione")
        End Select
        ' Reached for every code except "A", including codes that match no case.
        Call Messaggio()
    End Sub
End Module
