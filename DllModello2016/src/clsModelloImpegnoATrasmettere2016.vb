''' <summary>
''' Prints the intermediary's commitment to transmit a return: the return's frontispiece, with the
''' intermediary's data, and its totals page, joined into one PDF that opens for the user.
''' </summary>
Public Class clsModelloImpegnoATrasmettere2016

    Private Stampa As New clsModelloComunicazione2016

    Sub InizializzaStampa(ByVal PathFileModelli As String, ByVal ConnessioneDTb As String)
        Stampa.InizializzaStampa(PathFileModelli, ConnessioneDTb, False, Nothing)
    End Sub

    ''' <summary>Prints the commitment for the return with this ID; returns the PDF's path, or "".</summary>
    Function CreaStampa(ByVal ID As String) As String
        Return Stampa.CreaStampa(ID, True)
    End Function

End Class
