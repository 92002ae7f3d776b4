' Records formal-check messages and picks the next return period to create. CreaLog appends a line
' to a desktop log file and sets the ControlloFormaleScrittoLog flag. SettaPeriodoDaCreare reads
' the newest AB_FRONTESPIZIO row for the current company and data type through the Base
' connection. It then moves the month, quarter and option controls one period past that row, or to
' last month when no row exists. The two conversion functions turn non-numeric input into zero.
Imports System.IO
Imports System.Data.SqlClient
Imports MondoAbacoGestioneErrore
Imports System.Xml.XPath
Imports Janus.Windows.GridEX
Imports RegistrazioneSpesometro2016
Imports DllModello2016
Imports Janus.Windows.UI.CommandBars

Partial Public Class frmModello
    Inherits System.Windows.Forms.Form

#Region "ROUTINE di CONTROLLI FORMALI e BOX"
    Private Sub CreaLog(ByVal Testo As String)
        Dim DirectoryInstallazione As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        ' AppendText creates the file if it is missing and extends it otherwise; flushing and
        ' closing on each call means each line is on disk before the method returns.
        Dim sw As StreamWriter = System.IO.File.AppendText(DirectoryInstallazione & "\Logspesometro2016.txt")
        ControlloFormaleScrittoLog = True
        sw.WriteLine(Testo)
        sw.Flush()
        sw.Close()
    End Sub

    Private Sub SettaPeriodoDaCreare()
        Dim rs As New ADODB.Recordset
        ' Quotes are doubled before the values go into the SQL text, and the ordering by ANNO then
        ' MESE, both descending, makes the single row the latest saved period.
        rs.Open("SELECT TOP 1 * FROM [AB_FRONTESPIZIO] WHERE CodiceAna='" & Replace(CodAnaAzienda, "'", "''") & "' AND TIPO_DATI='" & Replace(TipoDati_A_D_BL_SE, "'", "''") & "' ORDER BY ANNO DESC, MESE DESC", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not rs.EOF = True Then
            If TipoDati_A_D_BL_SE = "BL" Then
                ' A null MESE, or one neither quarterly nor numeric (the "" that Salva writes for
                ' BL), leaves the period controls unchanged.
                If Not IsDBNull(rs.Fields("MESE").Value) Then
                    ' A MESE starting with T marks a quarterly BL return, so the quarterly option
                    ' is selected and the following quarter is shown; T4 wraps to quarter 1, month
                    ' 01.
                    If Mid(rs.Fields("MESE").Value, 1, 1) = "T" Then
                        optPeriodo1.Checked = False
                        optPeriodo2.Checked = True
                        Select Case rs.Fields("MESE").Value
                            Case "T1" 'Effettuo la liquidazione a date gennaio-aprile
                                udTrimestre.Text = "2"
                                udMese.Text = "04"
                            Case "T2" 'Effettuo la liquidazione a date maggio-luglio
                                udTrimestre.Text = "3"
                                udMese.Text = "07"
                            Case "T3" 'Effettuo la liquidazione a date agosto-ottobre
                                udTrimestre.Text = "4"
                                udMese.Text = "10"
                            Case "T4" 'Effettuo la liquidazione a date novembre-gennaio
                                udTrimestre.Text = "1"
                                udMese.Text = "01"
                        End Select
                    ElseIf IsNumeric(rs.Fields("MESE").Value) Then
                        optPeriodo2.Checked = False
                        optPeriodo1.Checked = True
                        ' Mod 12 + 1 gives the next month with wrap-around: MESE 5 gives 06, while
                        ' MESE 12 gives 12 Mod 12 + 1, which is 01.
                        udMese.Text = Format(CInt(rs.Fields("MESE").Value) Mod 12 + 1, "00")
                        udTrimestre.Text = "04"
                    End If
                End If
            Else
                ' Every data type other than BL gets the monthly option; a non-numeric or null
                ' MESE leaves month and quarter as they were.
                optPeriodo2.Checked = False
                optPeriodo1.Checked = True
                If IsNumeric(rs.Fields("MESE").Value) = True Then
                    udMese.Text = Format(CInt(rs.Fields("MESE").Value) Mod 12 + 1, "00")
                    udTrimestre.Text = "04"
                End If
            End If
        Else
            ' With no saved row, the month defaults to the one before today, so a January run
            ' shows 12.
            udMese.Text = Format(Month(DateAdd(DateInterval.Month, -1, Now)), "00")
            If TipoDati_A_D_BL_SE = "BL" Then
                ' Month(Now) - 1 runs from 0 to 11, so May gives 4 and quarter 1, and January
                ' through March give quarter 4.
                Select Case Month(Now) - 1
                    Case 0, 1, 2
                        udTrimestre.Text = "4"
                    Case 3, 4, 5
                        udTrimestre.Text = "1"
                    Case 6, 7, 8
                        udTrimestre.Text = "2"
                    Case 9, 10, 11
                        udTrimestre.Text = "3"
                End Select
            End If
            stbPanelLeft.Text = "Nuovo Modello"
        End If
        rs.Close()
    End Sub

    Private Function ClngDaStr(ByVal Numero) As Long
        ' Non-numeric input becomes 0 instead of raising a conversion error; "12" returns 12.
        If Not IsNumeric(Numero) Then Numero = 0
        Return Numero
    End Function

    ''' <summary>
    ''' Same rule as ClngDaStr, but the value goes through CLng before it is returned as Integer.
    ''' </summary>
    Private Function CintDaStr(ByVal Numero) As Integer
        If Not IsNumeric(Numero) Then Numero = 0
        Return CLng(Numero)
    End Function
#End Region

    ''' <summary>
    ''' The body is empty, so clicks on this command manager trigger nothing here.
    ''' </summary>
    Private Sub uiCommandManagerStandard_CommandClick_1(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles uiCommandManagerStandard.CommandClick

    End Sub
End Class
