' Stand-in for the maker's error reporter ZallaFenGestioneErrore (clsZallaFenGestioneErrore), as
' Spesometro2016's basGestioneErrore calls it.

Namespace ZallaFenGestioneErrore

    Public Class clsZallaFenGestioneErrore

        ''' <summary>
        ''' Shows the error report and asks whether to go on: "Y" for Yes, "N" for No.
        ''' </summary>
        Public Function GestioneErroreRest_Y_N(ByVal Testo As String) As String
            If MsgBox(Testo & vbCr & vbCr & "Continuare?", MsgBoxStyle.Critical Or MsgBoxStyle.YesNo, "Errore") = MsgBoxResult.Yes Then
                Return "Y"
            End If
            Return "N"
        End Function

    End Class

End Namespace
