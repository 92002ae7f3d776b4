' The licence checks that 003 calls (frmImportaFile: a new company in a database that already
' holds one). Both ask the licence service; a refusal, an unreachable service or any error gives
' the demo, single-company answer.
Namespace Global.RegistrazioneSpesometro2016.Cls

    Public Module Licenza

        Public Function VersioneDemo() As Boolean
            Return Not VerificaLicenza(False)
        End Function

        Public Function VersioneMultiaziendale() As Boolean
            Return VerificaLicenza(True)
        End Function

        ' True only when the service answers that this client (the GUID in the setting
        ' Costanti\GUIDCliente) holds the licence asked for.
        Private Function VerificaLicenza(ByVal Multiaziendale As Boolean) As Boolean
            Try
                Using ws As New WebServiceServizioAttivazioni.ServizioAttivazioni
                    Return ws.VerificaLicenza(GetSetting("Spesometro2016", "Costanti", "GUIDCliente", ""), Multiaziendale)
                End Using
            Catch
                Return False
            End Try
        End Function

    End Module

End Namespace
