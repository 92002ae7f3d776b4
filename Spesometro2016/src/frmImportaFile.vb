Imports System.IO
Imports ADODB
Imports RegistrazioneSpesometro2016.Cls

''' <summary>
''' Imports one telematic file in which every line is a fixed-width record and the first character
''' gives its type: A is the header, B the cover page, C and D carry detail fields, and E carries
''' totals. Order matters. The B record must come before E, because E saves under the cover page ID
''' that B creates. Every C and D record must also come before E, because E is the point at which
''' the detail fields collected so far are written.
''' </summary>
Public Class frmImportaFile


    ''' <summary>
    ''' Asks first because the import deletes any cover page and detail rows already stored for the
    ''' same company, year or period, and data type. vbDefaultButton2 makes No the default answer.
    ''' </summary>
    Private Sub txtImporta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImporta.Click
        ' Only an explicit No returns here. With a Yes/No box the only other answer is Yes, which
        ' goes on to Importa.
        If MsgBox("Attenzione! Se la comunicazione da importare è già presente in archivio, questa verrà sovrascritta. Confermi?", vbQuestion + vbDefaultButton2 + vbYesNo, Me.Text) = vbNo Then
            Exit Sub
        End If

        ' Importa does its own file selection, header check and import on this same thread. This
        ' handler therefore returns only when the import has ended, failed, or been abandoned by
        ' cancelling the file dialog.
        Importa()

    End Sub

    ''' <summary>
    ''' Returns False, after showing a message, when the file cannot be read or its first line does
    ''' not start with the fixed 20-character header prefix. Errore is cleared after the first pass
    ''' of the loop, so later lines are read but never compared.
    ''' </summary>
    Private Function ProvaLetturaFile(ByVal NF As String) As Boolean
        ' RitornoFunzione starts True and is set to False in just two places: a first line without
        ' the expected prefix, and any exception raised while opening or reading the file.
        Dim RitornoFunzione As Boolean = True
        Dim AppoggioS As String = ""
        ' Errore is True only while the first line read is being handled. The assignment at the
        ' bottom of the loop clears it after that pass, whether the line was blank or not, so the
        ' prefix test decides the result on that first line alone.
        Dim Errore As Boolean = True
        Try
            ' The file is opened here only for the check and then closed. Importa opens it a
            ' second time with its own reader, so each import reads the file twice.
            Using MySR As New StreamReader(NF)
                Do
                    ' ReadLine returns Nothing at end of stream. That is both the guard below and
                    ' the Until condition that ends the loop.
                    AppoggioS = MySR.ReadLine
                    If Not AppoggioS Is Nothing Then
                        If Trim(AppoggioS) <> "" Then
                            ' When the line is shorter than 20 characters, Mid returns fewer
                            ' characters. Such a line can never equal the fixed literal and fails
                            ' the check.
                            If Mid(AppoggioS, 1, 20) <> "A              NSP00" Then

                                If Errore = True Then
                                    RitornoFunzione = False
                                    MsgBox("Il file non è un flusso di tipo corretto.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Controllo file")
                                    ' Exit Try leaves through the Using block, so the reader is
                                    ' still disposed.
                                    Exit Try
                                End If
                            End If
                        End If

                    End If
                    Errore = False
                Loop Until AppoggioS Is Nothing

                ' The Using block still disposes the reader after this Close. Disposing a
                ' StreamReader that is already closed does nothing further.
                MySR.Close()


            End Using
        Catch ex As Exception
            ' Reached for failures such as a missing file, a path the user may not open, or a read
            ' error. The exception text is added to the message so the cause is visible.
            RitornoFunzione = False
            MsgBox("Errore durante la lettura del file. " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo file")
        End Try
        ' An empty file has no line to reject and returns True. Importa then reports that no
        ' records were found.
        Return RitornoFunzione
    End Function


    ''' <summary>
    ''' Reads the chosen file line by line on the UI thread. It writes the company, the cover page
    ''' in AB_FRONTESPIZIO, its totals and the detail tables. Rows written before an error are not
    ''' removed by this method.
    ''' </summary>
    Private Sub Importa()
        ' IdFile stays 0 until a B record inserts its cover page and reads back the new ID. Every
        ' E-record update and every detail row written at the E record is keyed on this value.
        Dim IdFile As Long
        Dim NF As String = ""
        ' SecondoRecord holds the raw current line. Every field is cut from it with 1-based Mid
        ' positions, and Trim is applied to it only for comparison, never by reassignment.
        Dim SecondoRecord As String
        ' Only A records write ProgressivoRec and only B records read it. The value that counts
        ' for a B line is the one from the last A line above it.
        Dim ProgressivoRec As String = ""
        ' ImportazioneOK only chooses which closing message is shown. It does not record whether
        ' any row was actually written.
        Dim ImportazioneOK As Boolean = False
        ' Holds the 75 fields of 24 characters that every C, D and E record carries from column
        ' 90. Index 0 is unused.
        Dim NQuadroC(75) As String
        ' ImportFA becomes True on the first C record. It is what lets the E record write the FA,
        ' SA and BL modules collected so far.
        Dim ImportFA As Boolean = False
        ' Each slot array holds one module being assembled, with index k holding field k and index
        ' 0 unused. A slot must be Nothing at the start of a module, because some slots are built
        ' by appending continuation values.
        Dim NQuadroFA_impo(16) As String
        ' BL has 25 slots because its codes are remapped rather than used as indexes. Field
        ' numbers such as 1001 or 8002 are translated to slots 1 to 25 when the E record writes
        ' the module.
        Dim NQuadroBL_impo(25) As String
        ' SA keeps field numbers 1 to 4. Higher SA field numbers are collected but never copied
        ' into a slot.
        Dim NQuadroSA_impo(4) As String
        ' These hold the last field number seen for each section and are used to find where a new
        ' module starts. They keep their value from one C or D record to the next for the whole
        ' file, so a module can continue across lines.
        Dim NFile_FA_id As Long = 0
        Dim NFile_BL_id As Long = 0
        Dim NFile_SA_id As Long = 0
        ' D records set ImportBL, not BL fields. It gates the FE, NE, DF, FR, NR, FN, TU and SE
        ' writing step at the E record. BL itself is written under ImportFA.
        Dim ImportBL As Boolean = False
        ' Each D-record slot array is sized to the last Dato index its writer reads: 12 for FE, 10
        ' for FR, 8 for NE, 6 for NR, 5 for DF, 17 for FN and SE, and 14 for TU.
        Dim NQuadroFE_impo(12) As String
        Dim NQuadroFR_impo(10) As String
        Dim NQuadroNE_impo(8) As String
        Dim NQuadroNR_impo(6) As String
        Dim NQuadroDF_impo(5) As String
        Dim NQuadroFN_impo(17) As String
        Dim NQuadroSE_impo(17) As String
        Dim NQuadroTU_impo(14) As String
        ' Like the C-record trackers above, each of these starts at 0. The first field of its
        ' section therefore opens module 1 without any comparison.
        Dim NFile_FE_id As Long = 0
        Dim NFile_FR_id As Long = 0
        Dim NFile_NE_id As Long = 0
        Dim NFile_NR_id As Long = 0
        Dim NFile_DF_id As Long = 0
        Dim NFile_FN_id As Long = 0
        Dim NFile_SE_id As Long = 0
        Dim NFile_TU_id As Long = 0

        ' Clearing FileName first means a cancelled dialog leaves it empty. That empty name is the
        ' only cancel check, because the ShowDialog result is not used.
        OpenFileDialog.FileName = ""
        OpenFileDialog.Title = "Importa file"
        OpenFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        OpenFileDialog.ShowDialog()
        NF = OpenFileDialog.FileName


        ' When ProvaLetturaFile returns False it has already shown its message, so nothing else
        ' happens here.
        If Not NF = "" Then
            ' When this check returns True, the file is opened again below for the real import. A
            ' file changed between the two reads is not checked a second time.
            If ProvaLetturaFile(NF) = True Then
                ' Refresh paints the wait label before the form is disabled and the loop blocks
                ' the UI thread.
                Me.lblAttesa.Visible = True
                Me.Refresh()
                ' The form is disabled and the wait cursor set before anything is written. Every
                ' way out of the import below, including the demo and single-company stops,
                ' restores the Default cursor and enables the form again.
                Me.Cursor = Cursors.WaitCursor
                Me.Enabled = False
                ' The section collections and counters belong to the form: an import that stopped
                ' midway leaves its entries there, so each import starts them empty.
                NquadroFA.Clear() : keyNquadroFA = 0
                NquadroSA.Clear() : keyNquadroSA = 0
                NquadroBL.Clear() : keyNquadroBL = 0
                NquadroFE.Clear() : keyNquadroFE = 0
                NquadroNE.Clear() : keyNquadroNE = 0
                NquadroDF.Clear() : keyNquadroDF = 0
                NquadroFR.Clear() : keyNquadroFR = 0
                NquadroNR.Clear() : keyNquadroNR = 0
                NquadroFN.Clear() : keyNquadroFN = 0
                NquadroTU.Clear() : keyNquadroTU = 0
                NquadroSE.Clear() : keyNquadroSE = 0

                'controlla stream  
                SecondoRecord = ""
                ' Errors raised directly in this method land in the Catch at the end, for example
                ' a CLng on a non-numeric field number or a failed call on rs. The Scrivi and
                ' Elimina helpers shown below catch their own errors with On Error and end without
                ' passing them up to this level.
                Try
                    Using SReader As New StreamReader(NF)

                        ' One Recordset serves the whole file. It is opened for the company
                        ' lookup, for the cover-page insert and for the E-record update. It must
                        ' be closed after each use, because ADO refuses to open a Recordset that
                        ' is already open.
                        Dim rs As New Recordset

                        Dim TestoRecord() As String
                        ' ContaLunghezza is reused as the index of every field loop below, both
                        ' for the B slots and for the 75 fields of C, D and E records.
                        Dim ContaLunghezza As Integer

                        ' Slots 1 to 56 hold the B record's fields. Index 55 is never filled.
                        ReDim TestoRecord(56)

                        ' The test is at the bottom, so the body runs once more after the last
                        ' line, with SecondoRecord set to Nothing. The Nothing guard below makes
                        ' that final pass do nothing.
                        Do
                            SecondoRecord = SReader.ReadLine

                            If Not SecondoRecord Is Nothing Then


                                ' A line that is empty or holds only spaces is skipped before the
                                ' type check. Blank lines anywhere in the file therefore neither
                                ' count as records nor affect module numbering.
                                If Trim(SecondoRecord) <> "" Then

                                    ' Cleared for every non-blank line so that no value from the
                                    ' previous record leaks into this one.
                                    For ContaLunghezza = 0 To 56

                                        TestoRecord(ContaLunghezza) = ""

                                    Next

                                    ' This is set for any non-blank line, the header included. The
                                    ' "no records" message therefore appears only when every line
                                    ' is blank.
                                    ImportazioneOK = True

                                    ' The type is the first character after trimming. A line that
                                    ' begins with a space gives an empty type and matches no Case
                                    ' below, although it has already set ImportazioneOK.
                                    TestoRecord(1) = Trim(Mid(SecondoRecord, 1, 1))

                                    ' A type letter other than A, B, C, D or E falls through every
                                    ' Case, so such lines are read and dropped.
                                    Select Case TestoRecord(1)


                                        ' The progressive at columns 21-22 is kept for the B
                                        ' record that follows, which maps it to TIPO_IMPEGNO.
                                        Case "A"

                                            'numero progressivo interno (da 01 a 99)
                                            ProgressivoRec = Trim(Mid(SecondoRecord, 21, 2))

                                        ' Each B record refills its slots, looks up or creates the
                                        ' company, replaces any stored communication with the same
                                        ' key and inserts a new cover page. A second B line in one
                                        ' file repeats all of this and moves IdFile to the newer
                                        ' cover page.
                                        Case "B"
                                            For ContaLunghezza = 2 To 56

                                                TestoRecord(ContaLunghezza) = ""

                                            Next

                                            ' Each slot is Trim(Mid(line, start, length)), with
                                            ' 1-based positions. For example, slot 39 is the
                                            ' 4-character year at column 376 and slot 40 the
                                            ' 2-character period at column 380. A line shorter
                                            ' than a field's start gives an empty string, not an
                                            ' error.
                                            TestoRecord(2) = Trim(Mid(SecondoRecord, 2, 16))
                                            ' Slots 8, 9 and 10 are read only to choose TIPOINVIO
                                            ' further down. They are not passed to
                                            ' SalvaAB_AZIENDE.
                                            TestoRecord(8) = Trim(Mid(SecondoRecord, 90, 1))
                                            TestoRecord(9) = Trim(Mid(SecondoRecord, 91, 1))
                                            TestoRecord(10) = Trim(Mid(SecondoRecord, 92, 1))
                                            TestoRecord(11) = Trim(Mid(SecondoRecord, 93, 17))
                                            TestoRecord(12) = Trim(Mid(SecondoRecord, 110, 6))
                                            ' Slots 13 and 14 are the two flags that choose
                                            ' TIPO_DATI below. They decide both the key used for
                                            ' the delete and the value stored on the new cover
                                            ' page.
                                            TestoRecord(13) = Trim(Mid(SecondoRecord, 116, 1))
                                            TestoRecord(14) = Trim(Mid(SecondoRecord, 117, 1))
                                            ' The single characters from column 118 to 128 say,
                                            ' one per section, whether that section is present.
                                            ' They are stored in the FA..TU flags below.
                                            TestoRecord(15) = Trim(Mid(SecondoRecord, 118, 1))  'testo "0"  --> anteNatura.FA
                                            TestoRecord(16) = Trim(Mid(SecondoRecord, 119, 1))  'testo "0"  --> anteNatura.SA
                                            TestoRecord(17) = Trim(Mid(SecondoRecord, 120, 1))  'testo "0"  --> anteNatura.BL
                                            TestoRecord(18) = Trim(Mid(SecondoRecord, 121, 1))  'testo "0"  --> anteNatura.FE
                                            TestoRecord(19) = Trim(Mid(SecondoRecord, 122, 1))  'testo "0"  --> anteNatura.FR
                                            TestoRecord(20) = Trim(Mid(SecondoRecord, 123, 1))  'testo "0"  --> anteNatura.NE
                                            TestoRecord(21) = Trim(Mid(SecondoRecord, 124, 1))  'testo "0"  --> anteNatura.NR
                                            TestoRecord(22) = Trim(Mid(SecondoRecord, 125, 1))  'testo "0"  --> anteNatura.DF
                                            TestoRecord(23) = Trim(Mid(SecondoRecord, 126, 1))  'testo "0"  --> anteNatura.FN
                                            TestoRecord(24) = Trim(Mid(SecondoRecord, 127, 1))  'testo "0"  --> anteNatura.SE
                                            TestoRecord(25) = Trim(Mid(SecondoRecord, 128, 1))  'testo "0"  --> anteNatura.TU
                                            TestoRecord(26) = Trim(Mid(SecondoRecord, 129, 1))
                                            ' From here on most slots feed SalvaAB_AZIENDE, but
                                            ' not in slot order: slot 31 is passed before slots 29
                                            ' and 30. Check the argument list before moving a
                                            ' field.
                                            TestoRecord(27) = Trim(Mid(SecondoRecord, 130, 11))
                                            TestoRecord(28) = Trim(Mid(SecondoRecord, 141, 6))
                                            TestoRecord(29) = Trim(Mid(SecondoRecord, 147, 12))
                                            TestoRecord(30) = Trim(Mid(SecondoRecord, 159, 12))
                                            TestoRecord(31) = Trim(Mid(SecondoRecord, 171, 50))
                                            TestoRecord(32) = Trim(Mid(SecondoRecord, 221, 24))
                                            TestoRecord(33) = Trim(Mid(SecondoRecord, 245, 20))
                                            TestoRecord(34) = Trim(Mid(SecondoRecord, 265, 1))
                                            TestoRecord(35) = Trim(Mid(SecondoRecord, 266, 8))
                                            TestoRecord(36) = Trim(Mid(SecondoRecord, 274, 40))
                                            TestoRecord(37) = Trim(Mid(SecondoRecord, 314, 2))
                                            TestoRecord(38) = Trim(Mid(SecondoRecord, 316, 60))
                                            ' Slots 39 and 40 are not passed to SalvaAB_AZIENDE.
                                            ' They serve only as the year and period of the new
                                            ' cover page and of the delete lookup.
                                            TestoRecord(39) = Trim(Mid(SecondoRecord, 376, 4))
                                            TestoRecord(40) = Trim(Mid(SecondoRecord, 380, 2))
                                            TestoRecord(41) = Trim(Mid(SecondoRecord, 382, 16))
                                            TestoRecord(42) = Trim(Mid(SecondoRecord, 398, 2))
                                            TestoRecord(43) = Trim(Mid(SecondoRecord, 400, 8))
                                            TestoRecord(44) = Trim(Mid(SecondoRecord, 408, 8))
                                            TestoRecord(45) = Trim(Mid(SecondoRecord, 416, 24))
                                            TestoRecord(46) = Trim(Mid(SecondoRecord, 440, 20))
                                            TestoRecord(47) = Trim(Mid(SecondoRecord, 460, 1))
                                            TestoRecord(48) = Trim(Mid(SecondoRecord, 461, 8))
                                            TestoRecord(49) = Trim(Mid(SecondoRecord, 469, 40))
                                            TestoRecord(50) = Trim(Mid(SecondoRecord, 509, 2))
                                            TestoRecord(51) = Trim(Mid(SecondoRecord, 511, 60))
                                            TestoRecord(52) = Trim(Mid(SecondoRecord, 571, 16))

                                            ' Slot 53 is the last slot passed to SalvaAB_AZIENDE.
                                            ' It is followed in the call by an empty string and
                                            ' four False values.
                                            TestoRecord(53) = Trim(Mid(SecondoRecord, 587, 5))
                                            TestoRecord(54) = Trim(Mid(SecondoRecord, 592, 1))

                                            TestoRecord(56) = Trim(Mid(SecondoRecord, 594, 8))

                                            Dim AnagraficaOK As Boolean = True
                                            ' AnagraficaOK is False when the 24-character field at
                                            ' column 221 is blank. It is passed on to
                                            ' SalvaAB_AZIENDE.
                                            If TestoRecord(32) = "" Then

                                                AnagraficaOK = False

                                            End If


                                            ' CodAnaAzienda is cleared first so a code from an
                                            ' earlier lookup never carries over. The company is
                                            ' matched on the 16 characters at columns 2-17, with
                                            ' single quotes doubled for the SQL literal.
                                            CodAnaAzienda = ""
                                            ' In this Open call the first 1 is the cursor type
                                            ' (keyset) and the second the lock type (read-only).
                                            ' Only the first matching row is read, so if several
                                            ' companies share the code, the first one returned
                                            ' supplies CodiceAna.
                                            rs.Open("SELECT * FROM AB_AZIENDE WHERE CF= '" & Replace(TestoRecord(2), "'", "''") & "'", Base, 1, 1)
                                            If Not rs.EOF Then
                                                ' A NULL CodiceAna leaves CodAnaAzienda at the empty
                                                ' string set just above.
                                                If Not IsDBNull(rs("CodiceAna").Value) Then
                                                    CodAnaAzienda = rs("CodiceAna").Value
                                                End If
                                            Else
                                                ' This branch runs only when no company matches the
                                                ' code. If at least one company is already stored
                                                ' and VersioneDemo returns True, or
                                                ' VersioneMultiaziendale returns False, the import
                                                ' stops: the reader is closed, the cursor restored
                                                ' and the form closed, with nothing written. With no
                                                ' company stored yet, the import goes on and the
                                                ' company is created.
                                                Dim rsMulti As New Recordset
                                                ' Here the cursor-type argument is left out and
                                                ' takes its default. The first 1 is the read-only
                                                ' lock type, and the second 1 is the Options value
                                                ' that marks the source as command text. Only EOF is
                                                ' tested, to learn whether any company exists at
                                                ' all.
                                                rsMulti.Open("SELECT CF FROM AB_AZIENDE", Base, , 1, 1)
                                                If Not rsMulti.EOF Then
                                                    If VersioneDemo() = True Then
                                                        ' rs, the reader and rsMulti are all closed before
                                                        ' leaving. Exit Sub also passes through End Using,
                                                        ' so the reader is disposed as well.
                                                        rs.Close()
                                                        SReader.Close()
                                                        rsMulti.Close()
                                                        Me.Cursor = Cursors.Default
                                                        Me.Enabled = True
                                                        Me.Close()
                                                        Exit Sub
                                                    Else
                                                        If VersioneMultiaziendale() = False Then
                                                            rs.Close()
                                                            SReader.Close()
                                                            rsMulti.Close()
                                                            Me.Cursor = Cursors.Default
                                                            Me.Enabled = True
                                                            Me.Close()
                                                            Exit Sub
                                                        End If
                                                    End If

                                                    rsMulti.Close()
                                                End If
                                            End If
                                            ' Closed here because rs is reopened on
                                            ' AB_FRONTESPIZIO right after the delete step.
                                            rs.Close()

                                            ' Saves the company from the cover page fields. Date
                                            ' fields go through csData, so "00000000" or
                                            ' non-numeric text becomes an empty string.
                                            SalvaAB_AZIENDE(TestoRecord(2), TestoRecord(27), TestoRecord(28), TestoRecord(31), TestoRecord(29), TestoRecord(30), AnagraficaOK, TestoRecord(32), TestoRecord(33), TestoRecord(34), csData(TestoRecord(35)), TestoRecord(36), TestoRecord(37), TestoRecord(38), TestoRecord(41), TestoRecord(42), csData(TestoRecord(43)), csData(TestoRecord(44)), TestoRecord(45), TestoRecord(46), TestoRecord(47), csData(TestoRecord(48)), TestoRecord(49), TestoRecord(50), TestoRecord(51), TestoRecord(52), TestoRecord(53), "", False, False, False, False)

                                            'IMPORTO
                                            Dim TipoDati As String

                                            TipoDati = ""

                                            ' Year 2015 takes the annual path, keyed on year and
                                            ' data type A or D; aggregated data with neither FA nor
                                            ' SA is the BL-only return (BL). Any other year takes the periodic
                                            ' path, keyed on year, the period at column 380 and
                                            ' data type BL or SE. If both flags at columns 116 and
                                            ' 117 are "1", the second one wins. If neither is set,
                                            ' TipoDati stays empty and the delete looks for an
                                            ' empty TIPO_DATI.
                                            If TestoRecord(39) = CStr(2015) Then

                                                If TestoRecord(13) = "1" Then
                                                    ' The two flags are joined as text, so only two
                                                    ' explicit zeros give BL. Example: FA "0" and SA "1"
                                                    ' give "01", so A. FA "0" with a blank SA gives "0",
                                                    ' which is not "00", so also A.
                                                    TipoDati = If(TestoRecord(15) & TestoRecord(16) = "00", "BL", "A")
                                                End If
                                                If TestoRecord(14) = "1" Then
                                                    TipoDati = "D"
                                                End If
                                                ' This must run before the new cover page is added
                                                ' below. Otherwise the lookup could find the row
                                                ' just inserted.
                                                EliminaModelloAnnualeEsistente(CodAnaAzienda, TestoRecord(39), TipoDati)

                                            Else

                                                If TestoRecord(13) = "1" Then
                                                    TipoDati = "BL"
                                                End If
                                                If TestoRecord(14) = "1" Then
                                                    TipoDati = "SE"
                                                End If

                                                ' As on the annual path, the delete runs before the
                                                ' insert, here matching the period as well.
                                                ' Re-importing the same period therefore replaces
                                                ' the stored cover page instead of adding a second
                                                ' one.
                                                EliminaModelloPeriodicoEsistente(CodAnaAzienda, TestoRecord(39), TestoRecord(40), TipoDati)

                                            End If

                                            ' The whole table is opened, with a keyset cursor and
                                            ' optimistic lock, only to append one row.
                                            rs.Open("SELECT * FROM AB_FRONTESPIZIO", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
                                            rs.AddNew()
                                            rs("CodiceAna").Value = CodAnaAzienda
                                            ' An annual cover page stores ANNO as a number and an
                                            ' empty MESE. A periodic one stores the year and
                                            ' period as read.
                                            If TestoRecord(39) = CStr(2015) Then
                                                rs("ANNO").Value = 2015L
                                                rs("MESE").Value = ""

                                            Else
                                                ' ANNO and MESE take the trimmed text as read. A
                                                ' period of "01" is stored as "01", and the periodic
                                                ' delete later matches it as that text.
                                                rs("ANNO").Value = TestoRecord(39)
                                                rs("MESE").Value = TestoRecord(40)
                                            End If

                                            Dim BAppoggioTipoInvio As String

                                            ' The flags at columns 90, 91 and 92 are tested in
                                            ' order, and the last "1" wins. With none set, the
                                            ' value is "0". Example: flags "011" give "2".
                                            BAppoggioTipoInvio = "0"
                                            If TestoRecord(8) = "1" Then
                                                BAppoggioTipoInvio = "0"
                                            End If
                                            If TestoRecord(9) = "1" Then
                                                BAppoggioTipoInvio = "1"
                                            End If
                                            If TestoRecord(10) = "1" Then
                                                BAppoggioTipoInvio = "2"
                                            End If
                                            ' TIPOINVIO is written as the text "0", "1" or "2",
                                            ' never as a number.
                                            rs("TIPOINVIO").Value = BAppoggioTipoInvio
                                            ' The two protocol fields are stored as read: 17
                                            ' characters from column 93 and 6 characters from
                                            ' column 110.
                                            rs("PROTOCOLLO_SOST_ANN").Value = TestoRecord(11)
                                            rs("PROTOCOLLO").Value = TestoRecord(12)
                                            ' TIPO_DATI gets the same value that was used for the
                                            ' delete lookup above. Importing the same file again
                                            ' therefore finds and removes this cover page before
                                            ' inserting the new one.
                                            rs("TIPO_DATI").Value = TipoDati


                                            ' Taken from the 8 characters at column 594 and
                                            ' converted by csData.
                                            rs("DATAIMPEGNO").Value = csData(TestoRecord(56))



                                            ' A header progressive of "01" gives "1" and "10"
                                            ' gives "2". Anything else, including a file with no A
                                            ' record, falls back to "1".
                                            Dim Appoggio_cod As String = "1"

                                            If ProgressivoRec = "01" Then
                                                Appoggio_cod = "1"
                                            End If

                                            If ProgressivoRec = "10" Then
                                                Appoggio_cod = "2"
                                            End If


                                            rs("TIPO_IMPEGNO").Value = Appoggio_cod
                                            ' An imported communication is always stored as one
                                            ' send out of one.
                                            rs("PROGRESSIVO_INVIO").Value = 1
                                            rs("TOT_INVII").Value = 1


                                            ' Only an explicit "0" clears a section flag. A blank
                                            ' or any other character sets it.
                                            If TestoRecord(15) = "0" Then 'anteNatura.FA
                                                rs("FA").Value = False
                                            Else
                                                rs("FA").Value = True
                                            End If
                                            If TestoRecord(16) = "0" Then 'anteNatura.SA
                                                rs("SA").Value = False
                                            Else
                                                rs("SA").Value = True
                                            End If
                                            If TestoRecord(17) = "0" Then 'anteNatura.BL
                                                rs("BL").Value = False
                                            Else
                                                rs("BL").Value = True
                                            End If
                                            If TestoRecord(18) = "0" Then 'anteNatura.FE
                                                rs("FE").Value = False
                                            Else
                                                rs("FE").Value = True
                                            End If

                                            If TestoRecord(19) = "0" Then 'anteNatura.FR
                                                rs("FR").Value = False
                                            Else
                                                rs("FR").Value = True
                                            End If

                                            If TestoRecord(20) = "0" Then 'anteNatura.NE
                                                rs("NE").Value = False
                                            Else
                                                rs("NE").Value = True
                                            End If

                                            If TestoRecord(21) = "0" Then 'anteNatura.NR
                                                rs("NR").Value = False
                                            Else
                                                rs("NR").Value = True
                                            End If

                                            If TestoRecord(22) = "0" Then 'anteNatura.DF
                                                rs("DF").Value = False
                                            Else
                                                rs("DF").Value = True
                                            End If
                                            If TestoRecord(23) = "0" Then 'anteNatura.FN
                                                rs("FN").Value = False
                                            Else
                                                rs("FN").Value = True
                                            End If
                                            If TestoRecord(24) = "0" Then 'anteNatura.SE
                                                rs("SE").Value = False
                                            Else
                                                rs("SE").Value = True
                                            End If
                                            If TestoRecord(25) = "0" Then 'anteNatura.TU
                                                rs("TU").Value = False
                                            Else
                                                rs("TU").Value = True
                                            End If


                                            ' Imported communications are always marked as sent.
                                            rs("INVIATO").Value = True
                                            rs.Update()

                                            ' The ID read back after Update is the key for every
                                            ' total and detail row of this file, so a B record has
                                            ' to appear before the E record.
                                            IdFile = rs("ID").Value
                                            ' rs is closed here so that the E record can reopen it
                                            ' on the same cover page.
                                            rs.Close()
                                        Case "E"
                                            ' The totals go into the cover page saved by this
                                            ' file's B record.
                                            rs.Open("SELECT * FROM AB_FRONTESPIZIO WHERE ID=" & IdFile & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                                            ' Suppose no cover page matches, for example because
                                            ' no B record came first and IdFile is still 0. Then
                                            ' the 75 fields are not read and no total is set.
                                            If Not rs.EOF Then
                                                ' Field k starts at column 90 + (k - 1) * 24. Field
                                                ' 1 is at column 90, field 2 at 114, and field 75 at
                                                ' 1866, ending at column 1889.
                                                Dim LunghezzaStringaAppoggio As Integer = 90

                                                For ContaLunghezza = 1 To 75
                                                    NQuadroC(ContaLunghezza) = Trim(Mid(SecondoRecord, LunghezzaStringaAppoggio, 24))
                                                    LunghezzaStringaAppoggio = LunghezzaStringaAppoggio + 24
                                                Next

                                                ' Each field is an 8-character code followed by a
                                                ' 16-character value. CLng is applied directly, so a
                                                ' matching code with a blank or non-numeric value
                                                ' raises an error that the outer handler catches.
                                                ' Each total is zeroed at field 1 and set where its code is.
                                                For ContaLunghezza = 1 To 75
                                                    ' Each check is a single-line If whose Else part is
                                                    ' a second If, so zeroing happens only at field 1.
                                                    ' Example: field 1 holds TA003001 and field 2 holds
                                                    ' TA003002. At field 1, BL003_1 is set and BL003_2
                                                    ' is zeroed. At field 2, BL003_2 is set.
                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA001001" Then rs("FA001").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("FA001").Value = 0

                                                    ' The middle digits of the code select the section
                                                    ' and the last three select the sub-total. TA002001
                                                    ' fills SA002, and TA004002 fills FE004_2.
                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA002001" Then rs("SA002").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("SA002").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA003001" Then rs("BL003_1").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("BL003_1").Value = 0
                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA003002" Then rs("BL003_2").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("BL003_2").Value = 0
                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA003003" Then rs("BL003_3").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("BL003_3").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA004001" Then rs("FE004_1").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("FE004_1").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA004002" Then rs("FE004_2").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("FE004_2").Value = 0


                                                    ' FR has two totals, FR005_1 and FR005_2, like FE.
                                                    ' NE, NR, DF, FN, SE and TU have one total each.
                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA005001" Then rs("FR005_1").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("FR005_1").Value = 0
                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA005002" Then rs("FR005_2").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("FR005_2").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA006001" Then rs("NE006").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("NE006").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA007001" Then rs("NR007").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("NR007").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA008001" Then rs("DF008").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("DF008").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA009001" Then rs("FN009").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("FN009").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA010001" Then rs("SE010").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("SE010").Value = 0

                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 1, 8)) = "TA011001" Then rs("TU011").Value = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))) Else If ContaLunghezza = 1 Then rs("TU011").Value = 0
                                                Next

                                            End If
                                            rs.Update()
                                            rs.Close()

                                            ' Detail fields collected from earlier C records
                                            ' (ImportFA) and D records (ImportBL) are written only
                                            ' now. For each module N, from 1 to the section
                                            ' counter, every collected entry of that module goes
                                            ' into the slot that matches its field number. One row
                                            ' is then written and the slots are cleared for the
                                            ' next module.
                                            If ImportFA = True Then
                                                ' A counter of 0 means no field of that section was
                                                ' collected, so no empty row is written for it.
                                                If keyNquadroFA > 0 Then
                                                    ' Modules are written in order 1, 2, 3 and so on,
                                                    ' and the whole collection is scanned again for each
                                                    ' one. With 3 modules and 30 entries, the module
                                                    ' test runs 90 times.
                                                    For N As Integer = 1 To keyNquadroFA
                                                        ' NquadroFA only ever receives FA entries, so the
                                                        ' typed For Each reads every item in the collection.
                                                        For Each FAModNQuadro As FA In NquadroFA
                                                            If FAModNQuadro.FAModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFA_impo)
                                                                    ' A field number above the slot array bound is
                                                                    ' dropped. If a field number repeats within one
                                                                    ' module, the last value wins.
                                                                    If FAModNQuadro.FACampo = ContatoreNQuadro Then
                                                                        NQuadroFA_impo(ContatoreNQuadro) = FAModNQuadro.FADato
                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ' When an array is passed to a ParamArray parameter,
                                                        ' Visual Basic passes that same array. ScriviFA's
                                                        ' replacement of Nothing with "" therefore changes
                                                        ' these slots too, until the clearing loop below
                                                        ' sets them back to Nothing.
                                                        ScriviFA(IdFile, CodAnaAzienda, NQuadroFA_impo)
                                                        ' Clearing to Nothing before the next module matters
                                                        ' for two reasons: a missing field must not inherit
                                                        ' the previous module's value, and appended slots
                                                        ' must start empty.
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFA_impo)
                                                            NQuadroFA_impo(ContatoreNQuadro) = Nothing
                                                        Next

                                                    Next
                                                End If

                                                ' SA modules are written after all FA modules. Each
                                                ' becomes a separate row in SA with its own
                                                ' PROGRESSIVO.
                                                If keyNquadroSA > 0 Then
                                                    For N As Integer = 1 To keyNquadroSA
                                                        For Each SAModNQuadro As SA In NquadroSA
                                                            If SAModNQuadro.SAModulo = N Then
                                                                ' SA keeps field numbers 1 to 4, the slots that
                                                                ' ScriviSA reads.
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroSA_impo)
                                                                    If SAModNQuadro.SACampo = ContatoreNQuadro Then
                                                                        NQuadroSA_impo(ContatoreNQuadro) = SAModNQuadro.SADato
                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ScriviSA(IdFile, CodAnaAzienda, NQuadroSA_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroSA_impo)
                                                            NQuadroSA_impo(ContatoreNQuadro) = Nothing
                                                        Next
                                                    Next
                                                End If

                                                ' BL codes map to the 25 slots as follows. 1001-1010
                                                ' go to 1-10, 2001-2004 to 11-14, 3001-3002 to
                                                ' 15-16, 4001-4002 to 17-18, 5001-5002 to 19-20,
                                                ' 6001-6002 to 21-22, 7001 to 23, and 8001-8002 to
                                                ' 24-25. Any other code is ignored.
                                                If keyNquadroBL > 0 Then
                                                    ' Unlike FA and SA, BL matches each entry against
                                                    ' explicit field codes instead of using the field
                                                    ' number as the slot index, because BL numbers such
                                                    ' as 1001 are far above the 25-slot bound.
                                                    For N As Integer = 1 To keyNquadroBL
                                                        For Each BLModNQuadro As BL In NquadroBL
                                                            If BLModNQuadro.BLModulo = N Then
                                                                If BLModNQuadro.BLCampo = 1001 Then
                                                                    ' Text slots 1, 2, 4, 7, 8 and 10 may be split over
                                                                    ' several 16-character fields. Each piece is
                                                                    ' appended without its leading "+". Example:
                                                                    ' "ABCDEFGHIJKLMNOP" followed by "+QRST" gives
                                                                    ' "ABCDEFGHIJKLMNOPQRST".
                                                                    NQuadroBL_impo(1) = NQuadroBL_impo(1) & Mid(BLModNQuadro.BLDato, If(Mid(BLModNQuadro.BLDato, 1, 1) = "+", 2, 1))
                                                                End If
                                                                If BLModNQuadro.BLCampo = 1002 Then
                                                                    NQuadroBL_impo(2) = NQuadroBL_impo(2) & Mid(BLModNQuadro.BLDato, If(Mid(BLModNQuadro.BLDato, 1, 1) = "+", 2, 1))
                                                                End If
                                                                If BLModNQuadro.BLCampo = 1003 Then
                                                                    ' Slot 3 is replaced, not appended, so if code 1003
                                                                    ' appears twice in one module, the later value is
                                                                    ' kept.
                                                                    NQuadroBL_impo(3) = BLModNQuadro.BLDato
                                                                End If

                                                                If BLModNQuadro.BLCampo = 1004 Then
                                                                    NQuadroBL_impo(4) = NQuadroBL_impo(4) & Mid(BLModNQuadro.BLDato, If(Mid(BLModNQuadro.BLDato, 1, 1) = "+", 2, 1))
                                                                End If

                                                                ' Slots 5, 6 and 9 are also replaced rather than
                                                                ' appended. Only the six text slots listed above
                                                                ' join their pieces.
                                                                If BLModNQuadro.BLCampo = 1005 Then
                                                                    NQuadroBL_impo(5) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 1006 Then
                                                                    NQuadroBL_impo(6) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 1007 Then
                                                                    NQuadroBL_impo(7) = NQuadroBL_impo(7) & Mid(BLModNQuadro.BLDato, If(Mid(BLModNQuadro.BLDato, 1, 1) = "+", 2, 1))
                                                                End If
                                                                If BLModNQuadro.BLCampo = 1008 Then
                                                                    NQuadroBL_impo(8) = NQuadroBL_impo(8) & Mid(BLModNQuadro.BLDato, If(Mid(BLModNQuadro.BLDato, 1, 1) = "+", 2, 1))
                                                                End If
                                                                If BLModNQuadro.BLCampo = 1009 Then
                                                                    NQuadroBL_impo(9) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 1010 Then
                                                                    NQuadroBL_impo(10) = NQuadroBL_impo(10) & Mid(BLModNQuadro.BLDato, If(Mid(BLModNQuadro.BLDato, 1, 1) = "+", 2, 1))
                                                                End If

                                                                If BLModNQuadro.BLCampo = 2001 Then
                                                                    NQuadroBL_impo(11) = BLModNQuadro.BLDato
                                                                End If
                                                                ' In ScriviBL, slot 11 is cut to 16 characters,
                                                                ' slots 12 to 14 become csX flags and slots 15 to 25
                                                                ' become csLong amounts.
                                                                If BLModNQuadro.BLCampo = 2002 Then
                                                                    NQuadroBL_impo(12) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 2003 Then
                                                                    NQuadroBL_impo(13) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 2004 Then
                                                                    NQuadroBL_impo(14) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 3001 Then
                                                                    NQuadroBL_impo(15) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 3002 Then
                                                                    NQuadroBL_impo(16) = BLModNQuadro.BLDato
                                                                End If

                                                                If BLModNQuadro.BLCampo = 4001 Then
                                                                    NQuadroBL_impo(17) = BLModNQuadro.BLDato
                                                                End If

                                                                If BLModNQuadro.BLCampo = 4002 Then
                                                                    NQuadroBL_impo(18) = BLModNQuadro.BLDato
                                                                End If

                                                                If BLModNQuadro.BLCampo = 5001 Then
                                                                    NQuadroBL_impo(19) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 5002 Then
                                                                    NQuadroBL_impo(20) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 6001 Then
                                                                    NQuadroBL_impo(21) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 6002 Then
                                                                    NQuadroBL_impo(22) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 7001 Then
                                                                    NQuadroBL_impo(23) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 8001 Then
                                                                    NQuadroBL_impo(24) = BLModNQuadro.BLDato
                                                                End If
                                                                If BLModNQuadro.BLCampo = 8002 Then
                                                                    NQuadroBL_impo(25) = BLModNQuadro.BLDato
                                                                End If
                                                            End If
                                                        Next

                                                        ' One row is written per module even if none of that
                                                        ' module's entries matched a listed code. Such a row
                                                        ' then holds only ID, CodiceAna, PROGRESSIVO and
                                                        ' empty or zero values.
                                                        ScriviBL(IdFile, CodAnaAzienda, NQuadroBL_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroBL_impo)
                                                            NQuadroBL_impo(ContatoreNQuadro) = Nothing
                                                        Next

                                                    Next
                                                End If
                                            End If

                                            ' The D-record sections are written after the C-record
                                            ' ones, and only if at least one D record has been
                                            ' read.
                                            If ImportBL = True Then
                                                ' Each table numbers its own PROGRESSIVO, so the
                                                ' order in which these sections are written does not
                                                ' affect the stored numbering.
                                                If keyNquadroFE > 0 Then
                                                    For N As Integer = 1 To keyNquadroFE
                                                        For Each FEModNQuadro As FE In NquadroFE
                                                            If FEModNQuadro.FEModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFE_impo)
                                                                    If FEModNQuadro.FECampo = ContatoreNQuadro Then
                                                                        NQuadroFE_impo(ContatoreNQuadro) = FEModNQuadro.FEDato
                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ' FE keeps field numbers 1 to 12, and each module
                                                        ' becomes one FE row.
                                                        ScriviFE(IdFile, CodAnaAzienda, NQuadroFE_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFE_impo)
                                                            NQuadroFE_impo(ContatoreNQuadro) = Nothing
                                                        Next

                                                    Next
                                                End If


                                                ' NE fills slots 1 to 8 by field number. If a number
                                                ' repeats within a module, the last value wins.
                                                If keyNquadroNE > 0 Then
                                                    For N As Integer = 1 To keyNquadroNE
                                                        For Each NEModNQuadro As NE In NquadroNE
                                                            If NEModNQuadro.NEModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroNE_impo)
                                                                    If NEModNQuadro.NECampo = ContatoreNQuadro Then
                                                                        NQuadroNE_impo(ContatoreNQuadro) = NEModNQuadro.NEDato
                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ScriviNE(IdFile, CodAnaAzienda, NQuadroNE_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroNE_impo)
                                                            NQuadroNE_impo(ContatoreNQuadro) = Nothing
                                                        Next

                                                    Next

                                                End If
                                                ' DF has the fewest slots, 5, matching the columns
                                                ' that ScriviDF writes.
                                                If keyNquadroDF > 0 Then
                                                    For N As Integer = 1 To keyNquadroDF
                                                        For Each DFModNQuadro As DF In NquadroDF
                                                            If DFModNQuadro.DFModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroDF_impo)
                                                                    If DFModNQuadro.DFCampo = ContatoreNQuadro Then
                                                                        NQuadroDF_impo(ContatoreNQuadro) = DFModNQuadro.DFDato
                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ScriviDF(IdFile, CodAnaAzienda, NQuadroDF_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroDF_impo)
                                                            NQuadroDF_impo(ContatoreNQuadro) = Nothing
                                                        Next

                                                    Next

                                                End If

                                                ' FR slots 1 to 10 map straight onto ScriviFR's
                                                ' inputs, with no appended slots.
                                                If keyNquadroFR > 0 Then
                                                    For N As Integer = 1 To keyNquadroFR
                                                        For Each FRModNQuadro As FR In NquadroFR
                                                            If FRModNQuadro.FRModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFR_impo)
                                                                    If FRModNQuadro.FRCampo = ContatoreNQuadro Then
                                                                        NQuadroFR_impo(ContatoreNQuadro) = FRModNQuadro.FRDato
                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ScriviFR(IdFile, CodAnaAzienda, NQuadroFR_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFR_impo)
                                                            NQuadroFR_impo(ContatoreNQuadro) = Nothing
                                                        Next

                                                    Next
                                                End If
                                                ' NR fills slots 1 to 6, the inputs that ScriviNR
                                                ' reads.
                                                If keyNquadroNR > 0 Then
                                                    For N As Integer = 1 To keyNquadroNR
                                                        For Each NRModNQuadro As NR In NquadroNR
                                                            If NRModNQuadro.NRModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroNR_impo)
                                                                    If NRModNQuadro.NRCampo = ContatoreNQuadro Then
                                                                        NQuadroNR_impo(ContatoreNQuadro) = NRModNQuadro.NRDato
                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ScriviNR(IdFile, CodAnaAzienda, NQuadroNR_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroNR_impo)
                                                            NQuadroNR_impo(ContatoreNQuadro) = Nothing
                                                        Next
                                                    Next

                                                End If

                                                If keyNquadroFN > 0 Then
                                                    For N As Integer = 1 To keyNquadroFN
                                                        For Each FNModNQuadro As FN In NquadroFN
                                                            If FNModNQuadro.FNModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFN_impo)
                                                                    If FNModNQuadro.FNCampo = ContatoreNQuadro Then
                                                                        ' FN uses the same continuation rule as BL: slots 1,
                                                                        ' 2, 4, 7, 8 and 10 are appended, and every other
                                                                        ' slot keeps the last value seen.
                                                                        Select Case ContatoreNQuadro
                                                                            Case 1, 2, 4, 7, 8, 10
                                                                                ' Example: field 7 arrives as ABCDEFGHIJKLMNOP and
                                                                                ' then as +QRSTUV in the same module. The slot
                                                                                ' becomes ABCDEFGHIJKLMNOPQRSTUV, and ScriviFN later
                                                                                ' cuts it to 60 characters for DENOMINAZIONE.
                                                                                NQuadroFN_impo(ContatoreNQuadro) = NQuadroFN_impo(ContatoreNQuadro) & Mid(FNModNQuadro.FNDato, If(Mid(FNModNQuadro.FNDato, 1, 1) = "+", 2, 1))
                                                                            Case Else
                                                                                ' Every other FN slot is replaced, so a repeated
                                                                                ' date or amount field keeps the later value.
                                                                                NQuadroFN_impo(ContatoreNQuadro) = FNModNQuadro.FNDato
                                                                        End Select

                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ScriviFN(IdFile, CodAnaAzienda, NQuadroFN_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroFN_impo)
                                                            NQuadroFN_impo(ContatoreNQuadro) = Nothing
                                                        Next
                                                    Next

                                                End If

                                                If keyNquadroTU > 0 Then
                                                    For N As Integer = 1 To keyNquadroTU
                                                        For Each TUModNQuadro As TU In NquadroTU
                                                            If TUModNQuadro.TUModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroTU_impo)
                                                                    If TUModNQuadro.TUCampo = ContatoreNQuadro Then
                                                                        ' TU appends slots 1, 2, 4, 6 and 8. Every other
                                                                        ' slot keeps the last value seen.
                                                                        Select Case ContatoreNQuadro
                                                                            ' TU's appended slots differ from those of FN and SE
                                                                            ' because ScriviTU's text columns are at slots 1, 2,
                                                                            ' 4, 6 and 8: COGNOME, NOME, COMUNE_NASCITA,
                                                                            ' CITTA_ESTERO_RESIDENZA and INDIRIZZO_RESIDENZA.
                                                                            Case 1, 2, 4, 6, 8
                                                                                NQuadroTU_impo(ContatoreNQuadro) = NQuadroTU_impo(ContatoreNQuadro) & Mid(TUModNQuadro.TUDato, If(Mid(TUModNQuadro.TUDato, 1, 1) = "+", 2, 1))
                                                                            Case Else
                                                                                NQuadroTU_impo(ContatoreNQuadro) = TUModNQuadro.TUDato
                                                                        End Select

                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ScriviTU(IdFile, CodAnaAzienda, NQuadroTU_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroTU_impo)
                                                            NQuadroTU_impo(ContatoreNQuadro) = Nothing
                                                        Next
                                                    Next

                                                End If

                                                If keyNquadroSE > 0 Then
                                                    For N As Integer = 1 To keyNquadroSE
                                                        For Each SEModNQuadro As SE In NquadroSE
                                                            If SEModNQuadro.SEModulo = N Then
                                                                For ContatoreNQuadro As Integer = 1 To UBound(NQuadroSE_impo)
                                                                    If SEModNQuadro.SECampo = ContatoreNQuadro Then
                                                                        ' SE appends slots 1, 2, 4, 7, 8 and 10, the same
                                                                        ' slots as FN.
                                                                        Select Case ContatoreNQuadro
                                                                            Case 1, 2, 4, 7, 8, 10
                                                                                NQuadroSE_impo(ContatoreNQuadro) = NQuadroSE_impo(ContatoreNQuadro) & Mid(SEModNQuadro.SEDato, If(Mid(SEModNQuadro.SEDato, 1, 1) = "+", 2, 1))
                                                                            Case Else
                                                                                NQuadroSE_impo(ContatoreNQuadro) = SEModNQuadro.SEDato
                                                                        End Select

                                                                    End If
                                                                Next
                                                            End If
                                                        Next

                                                        ' SE is the last section written. After it the E
                                                        ' record's work is done, and the loop goes on to
                                                        ' read the next line.
                                                        ScriviSE(IdFile, CodAnaAzienda, NQuadroSE_impo)
                                                        For ContatoreNQuadro As Integer = 1 To UBound(NQuadroSE_impo)
                                                            NQuadroSE_impo(ContatoreNQuadro) = Nothing
                                                        Next

                                                    Next
                                                End If
                                            End If

                                        ' C records carry the FA, SA and BL fields. Entries are
                                        ' only collected here and are written when the E record is
                                        ' read.
                                        Case "C"
                                            ' ImportFA is set before any field is examined, so
                                            ' even a C record with no usable field enables the FA,
                                            ' SA and BL writing step.
                                            ImportFA = True
                                            Dim LunghezzaStringaAppoggio As Integer = 90

                                            ' The 75 fields are cut as in the E record, 24
                                            ' characters each from column 90, and trimmed. A field
                                            ' left blank becomes an empty string.
                                            For ContaLunghezza = 1 To 75
                                                NQuadroC(ContaLunghezza) = Trim(Mid(SecondoRecord, LunghezzaStringaAppoggio, 24))
                                                LunghezzaStringaAppoggio = LunghezzaStringaAppoggio + 24
                                            Next

                                            ' An empty field has an empty two-character prefix and
                                            ' matches no section, so padding at the end of a
                                            ' record adds nothing.
                                            For ContaLunghezza = 1 To 75
                                                ' The first two characters of a code select its
                                                ' section. Codes of other sections in a C record are
                                                ' ignored.
                                                Select Case Trim(Mid(NQuadroC(ContaLunghezza), 1, 2))
                                                    Case "FA"
                                                        ' A section's module counter starts at 1 on the
                                                        ' first field of that section. It goes up whenever a
                                                        ' field number is not greater than the last one
                                                        ' seen, because the fields of one module come in
                                                        ' ascending order. Example: FA fields 1, 4, 7 and
                                                        ' then 1 again put that last field in module 2.
                                                        If keyNquadroFA = 0 Then keyNquadroFA = 1
                                                        ' The comparison is skipped while NFile_FA_id is 0,
                                                        ' that is, until the first FA field of the file has
                                                        ' been stored.
                                                        If NFile_FA_id <> 0 Then
                                                            ' For FA, SA and the D-record sections, the field
                                                            ' number is the 3 digits at positions 6-8 of the
                                                            ' code. A field number of 0 is neither counted nor
                                                            ' stored.
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                ' The test is >=, so a repeated field number also
                                                                ' opens a module. Fields 3 and then 3 put the second
                                                                ' one in module 2.
                                                                If NFile_FA_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    keyNquadroFA = keyNquadroFA + 1
                                                                End If
                                                            End If

                                                        End If

                                                        ' CLng raises an error when these three characters
                                                        ' are blank or non-numeric. That ends the import
                                                        ' through the outer Catch.
                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            ' The value is characters 9 to 24 of the trimmed
                                                            ' field, trimmed again. The module number, field
                                                            ' number and value are all passed in, so the E
                                                            ' record can regroup the entries.
                                                            NquadroFA.Add(New FA(keyNquadroFA, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            ' NFile_FA_id changes only for a non-zero field
                                                            ' number. A 0 entry therefore neither opens a module
                                                            ' nor becomes the reference for the next comparison.
                                                            NFile_FA_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If

                                                    Case "SA"
                                                        ' SA follows the FA rules with its own counter and
                                                        ' tracker. FA and SA modules are therefore numbered
                                                        ' independently, even when their fields alternate
                                                        ' within a record.
                                                        If keyNquadroSA = 0 Then keyNquadroSA = 1
                                                        If NFile_SA_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_SA_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    keyNquadroSA = keyNquadroSA + 1
                                                                End If
                                                            End If
                                                        End If

                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroSA.Add(New SA(keyNquadroSA, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_SA_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If

                                                    ' BL takes its field number from the 6 digits at
                                                    ' positions 3-8 of the code, so 001003 gives 1003. A
                                                    ' value that begins with "+" continues the previous
                                                    ' field. It never opens a new module, even when its
                                                    ' number repeats.
                                                    Case "BL"
                                                        If keyNquadroBL = 0 Then keyNquadroBL = 1
                                                        If NFile_BL_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 3, 6))) <> 0 Then
                                                                If NFile_BL_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 3, 6))) Then
                                                                    ' Position 9 of the trimmed field is the first
                                                                    ' character of the value, so this tests whether the
                                                                    ' value itself starts with "+". Example: BL001001
                                                                    ' followed by BL001001 with value +QRST stays in the
                                                                    ' same module.
                                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 9, 1)) <> "+" Then
                                                                        keyNquadroBL = keyNquadroBL + 1
                                                                    End If
                                                                End If
                                                            End If

                                                        End If

                                                        ' A continuation entry is stored under the same
                                                        ' field number as the piece it extends. At the E
                                                        ' record the pieces are joined in the order they
                                                        ' were added to the collection.
                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 3, 6))) <> 0 Then
                                                            NquadroBL.Add(New BL(keyNquadroBL, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 3, 6))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            ' The tracker is updated for continuation entries
                                                            ' too, so the next field is compared against the
                                                            ' continued field number.
                                                            NFile_BL_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 3, 6)))
                                                        End If

                                                End Select

                                            Next

                                        ' D records carry the FE, NE, DF, FR, NR, FN, TU and SE
                                        ' fields. As with C records, entries are only collected
                                        ' here.
                                        Case "D"

                                            ' Set for every D record before its fields are read,
                                            ' whether or not any field belongs to a D section.
                                            ImportBL = True
                                            Dim LunghezzaStringaAppoggio As Integer = 90

                                            For ContaLunghezza = 1 To 75
                                                NQuadroC(ContaLunghezza) = Trim(Mid(SecondoRecord, LunghezzaStringaAppoggio, 24))
                                                LunghezzaStringaAppoggio = LunghezzaStringaAppoggio + 24
                                            Next

                                            For ContaLunghezza = 1 To 75

                                                ' Only the eight D sections are recognised here. FA,
                                                ' SA or BL codes inside a D record are dropped, just
                                                ' as D-section codes are inside a C record.
                                                Select Case Trim(Mid(NQuadroC(ContaLunghezza), 1, 2))
                                                    Case "FE"
                                                        If keyNquadroFE = 0 Then keyNquadroFE = 1
                                                        ' FE, NE, DF, FR and NR follow the FA rule: the
                                                        ' field number comes from positions 6-8, a new
                                                        ' module starts whenever that number does not
                                                        ' increase, and no value is treated as a
                                                        ' continuation.
                                                        If NFile_FE_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_FE_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    keyNquadroFE = keyNquadroFE + 1
                                                                End If
                                                            End If

                                                        End If

                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroFE.Add(New FE(keyNquadroFE, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_FE_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If
                                                    Case "NE"
                                                        If keyNquadroNE = 0 Then keyNquadroNE = 1
                                                        If NFile_NE_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_NE_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    keyNquadroNE = keyNquadroNE + 1
                                                                End If
                                                            End If

                                                        End If

                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroNE.Add(New NE(keyNquadroNE, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_NE_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If
                                                    Case "DF"
                                                        If keyNquadroDF = 0 Then keyNquadroDF = 1
                                                        If NFile_DF_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_DF_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    keyNquadroDF = keyNquadroDF + 1
                                                                End If
                                                            End If
                                                        End If

                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroDF.Add(New DF(keyNquadroDF, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_DF_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If

                                                    Case "FR"
                                                        If keyNquadroFR = 0 Then keyNquadroFR = 1
                                                        If NFile_FR_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_FR_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    keyNquadroFR = keyNquadroFR + 1
                                                                End If
                                                            End If
                                                        End If

                                                        ' An FR value that starts with "+" is stored as
                                                        ' read, because FR has no continuation handling here
                                                        ' or when its slots are filled.
                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroFR.Add(New FR(keyNquadroFR, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_FR_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If


                                                    Case "NR"
                                                        If keyNquadroNR = 0 Then keyNquadroNR = 1
                                                        If NFile_NR_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_NR_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    keyNquadroNR = keyNquadroNR + 1
                                                                End If
                                                            End If
                                                        End If

                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroNR.Add(New NR(keyNquadroNR, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_NR_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If

                                                    ' As with BL, a value beginning with "+" continues
                                                    ' the previous field instead of opening a new
                                                    ' module. TU and SE below follow the same rule.
                                                    Case "FN"
                                                        If keyNquadroFN = 0 Then keyNquadroFN = 1
                                                        If NFile_FN_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_FN_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    ' The continuation test is the same as for BL: a
                                                                    ' repeated or lower field number opens a module only
                                                                    ' when the value does not begin with "+".
                                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 9, 1)) <> "+" Then

                                                                        keyNquadroFN = keyNquadroFN + 1
                                                                    End If
                                                                End If
                                                            End If
                                                        End If

                                                        ' Example: FN fields 1, 2, 7, and then 7 with +QRST,
                                                        ' all stay in module 1. A following field 1 without
                                                        ' "+" opens module 2.
                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroFN.Add(New FN(keyNquadroFN, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_FN_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If

                                                    Case "TU"
                                                        If keyNquadroTU = 0 Then keyNquadroTU = 1
                                                        If NFile_TU_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_TU_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 9, 1)) <> "+" Then

                                                                        keyNquadroTU = keyNquadroTU + 1
                                                                    End If
                                                                End If
                                                            End If
                                                        End If

                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroTU.Add(New TU(keyNquadroTU, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_TU_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If

                                                    Case "SE"
                                                        If keyNquadroSE = 0 Then keyNquadroSE = 1
                                                        If NFile_SE_id <> 0 Then
                                                            If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                                If NFile_SE_id >= CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) Then
                                                                    If Trim(Mid(NQuadroC(ContaLunghezza), 9, 1)) <> "+" Then

                                                                        keyNquadroSE = keyNquadroSE + 1
                                                                    End If
                                                                End If
                                                            End If
                                                        End If

                                                        If CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))) <> 0 Then
                                                            NquadroSE.Add(New SE(keyNquadroSE, CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3))), Trim(Mid(NQuadroC(ContaLunghezza), 9, 16))))
                                                            NFile_SE_id = CLng(Trim(Mid(NQuadroC(ContaLunghezza), 6, 3)))
                                                        End If

                                                End Select
                                            Next

                                    End Select
                                End If
                            End If

                        Loop While Not SecondoRecord Is Nothing
                        ' The reader is closed after the last line. Nothing is written after the
                        ' loop, because each section was written when the E record was read.
                        SReader.Close()


                        ' Only an empty or all-blank file gives the second message. A file holding
                        ' just a header still counts as imported.
                        If ImportazioneOK = True Then
                            MsgBox("Importazione file terminata.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Me.Text)
                        Else
                            MsgBox("Nessun record trovato nel file.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
                        End If

                        Me.Cursor = Cursors.Default
                        Me.Enabled = True
                        ' The form closes after every completed import.
                        Me.Close()

                    End Using

                Catch ex As Exception
                    ' On any error the form stays open and usable. Rows already saved for this
                    ' file stay in the database.
                    MsgBox("Errore durante la lettura del file. " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Controllo file scambi,cee")
                    ' The form is enabled again, so the user can choose another file or close it.
                    Me.Cursor = Cursors.Default
                    Me.Enabled = True

                    ' This leaves without the completion message. The error message above is the
                    ' only feedback.
                    Exit Sub
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Closing here also disposes the form, through the FormClosed handler below.
    ''' </summary>
    Private Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ApriLink("https://www.softwarehouse.example/prodotti/spesometro/faq.aspx#15")
    End Sub

    ''' <summary>
    ''' Every close ends here and disposes the form, whether it comes from Annulla, from a finished
    ''' import or from the demo and single-company stops. A new instance is needed to show the form
    ''' again.
    ''' </summary>
    Private Sub frmImportaFile_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub


#Region "Quadro FA, SA, BL, FE, FR, NE, NR, DF, FN, SE, TU"
#Region "Importa FA"
    ''' <summary>
    ''' Holds one FA entry per field read: module number, field number and value. keyNquadroFA
    ''' counts the modules, and 0 means no FA field was read. Both are filled by C records and read
    ''' when the E record arrives.
    ''' </summary>
    Private NquadroFA As New Collection
    Private keyNquadroFA As Integer = 0
    ''' <summary>
    ''' Appends one FA row for cover page ID. Dato(1) to Dato(16) are the module's slots in field
    ''' order, and Dato(0) is unused. PROGRESSIVO continues the numbering of the rows already stored
    ''' for this ID: with 2 rows present, the new row gets 3.
    ''' </summary>
    Private Sub ScriviFA(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)

        ' When GestioneERRORE returns anything other than "N", execution resumes at the statement
        ' after the one that failed. When it returns "N", the sub ends.
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        ' The keyset cursor lets RecordCount be read, and the same recordset then takes the new
        ' row.
        rs.Open("SELECT * FROM FA WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        ' On an empty result, NumeroRecordAperti stays 0 and the first row gets PROGRESSIVO 1.
        If Not rs.EOF Then
            ' Moving to the last row and back makes sure every row has been fetched before
            ' RecordCount is read.
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        ' LBound is 0 here, so Dato(0), which no column uses, is converted as well.
        For i = LBound(Dato) To UBound(Dato)

            ' Empty slots arrive as Nothing. They are turned into "" so that Mid and the cs
            ' helpers always receive a string.
            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1

        ' The Mid lengths cut each value to its column width, for example 11 characters for PIVA
        ' and 16 for CF.
        rs("PIVA").Value = Mid(Dato(1), 1, 11)
        rs("CF").Value = Mid(Dato(2), 1, 16)
        ' Flags go through csX, so "1" becomes "X". Amounts go through csLong, so a blank becomes
        ' 0.
        rs("DOC_RIEPILOGATIVO").Value = csX(Dato(3))
        rs("N_ATTIVE").Value = csLong(Dato(4))
        rs("N_PASSIVE").Value = csLong(Dato(5))
        ' NOLEGGIO_LEASING is copied without a length cut or a conversion, unlike the other FA
        ' columns.
        rs("NOLEGGIO_LEASING").Value = Dato(6)
        rs("ATTIVE_IMPONIBILE").Value = csLong(Dato(7))
        rs("ATTIVE_IMPOSTA").Value = csLong(Dato(8))
        rs("ATTIVE_IVA_NO_ESPOSTA").Value = csLong(Dato(9))
        rs("ATTIVE_NC").Value = csLong(Dato(10))
        rs("ATTIVE_IMPOSTA_NC").Value = csLong(Dato(11))
        rs("PASSIVE_IMPONIBILE").Value = csLong(Dato(12))
        rs("PASSIVE_IMPOSTA").Value = csLong(Dato(13))
        rs("PASSIVE_IVA_NO_ESPOSTA").Value = csLong(Dato(14))
        rs("PASSIVE_NC").Value = csLong(Dato(15))
        rs("PASSIVE_IMPOSTA_NC").Value = csLong(Dato(16))


        rs.Update()
        rs.Close()

        ' Exit Sub keeps the normal path from running into the error handler.
        Exit Sub
errScrivi:
        ' Resume Next skips only the failing statement. A failed column assignment still lets
        ' Update run, and the row is stored without that value.
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviFA", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region
#Region "Importa SA"
    ''' <summary>
    ''' NquadroSA and its counter follow the same rules as NquadroFA and are filled by the SA fields
    ''' of C records.
    ''' </summary>
    Private NquadroSA As New Collection
    Private keyNquadroSA As Integer = 0
    ''' <summary>
    ''' Appends one SA row from slots Dato(1) to Dato(4). It uses the same PROGRESSIVO numbering and
    ''' error handling as ScriviFA.
    ''' </summary>
    Private Sub ScriviSA(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM SA WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1
        rs("CF").Value = Mid(Dato(1), 1, 16)

        rs("N_OPERAZIONI").Value = csLong(Dato(2))
        rs("IMPORTO").Value = csLong(Dato(3))
        ' NOLEGGIO_LEASING is cut to one character here, while ScriviFA stores it uncut.
        rs("NOLEGGIO_LEASING").Value = Mid(Dato(4), 1, 1)


        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviSA", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region

#Region "Importa BL"
    ''' <summary>
    ''' NquadroBL holds entries whose field numbers are six-digit values such as 1003, not slot
    ''' numbers. The E record remaps them to slots before calling ScriviBL.
    ''' </summary>
    Private NquadroBL As New Collection
    Private keyNquadroBL As Integer = 0
    ''' <summary>
    ''' Appends one BL row from 25 slots. Text slots have already been joined from their
    ''' continuation fields. Mid cuts them back to column width: 24 for COGNOME, 20 for NOME and 60
    ''' for DENOMINAZIONE.
    ''' </summary>
    Private Sub ScriviBL(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM BL WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1
        rs("COGNOME").Value = Mid(Dato(1), 1, 24)
        rs("NOME").Value = Mid(Dato(2), 1, 20)
        ' A blank slot gives an empty DATA_NASCITA, because csData returns an empty string for
        ' non-numeric text.
        rs("DATA_NASCITA").Value = csData(Dato(3))
        rs("COMUNE_NASCITA").Value = Mid(Dato(4), 1, 40)
        ' PROVINCIA_NASCITA, STATO_ESTERO_DOMICILIO and STATO_ESTERO_SEDE_LEGALE are stored uncut
        ' here, while ScriviFN and ScriviSE cut them to 2 and 3 characters.
        rs("PROVINCIA_NASCITA").Value = Dato(5)
        rs("STATO_ESTERO_DOMICILIO").Value = Dato(6)
        rs("DENOMINAZIONE").Value = Mid(Dato(7), 1, 60)
        rs("CITTA_SEDE_LEGALE").Value = Mid(Dato(8), 1, 40)
        rs("STATO_ESTERO_SEDE_LEGALE").Value = Dato(9)
        rs("INDIRIZZO_SEDE_LEGALE").Value = Mid(Dato(10), 1, 40)
        rs("CODICE_IVA").Value = Mid(Dato(11), 1, 16)
        ' Slots 12 to 14 are flags. Only the text "1" becomes "X", and anything else is stored as
        ' an empty string.
        rs("OP_BL").Value = csX(Dato(12))
        rs("OP_NO_RESIDENTI").Value = csX(Dato(13))
        rs("ACQ_SERVIZI_NO_RESIDENTI").Value = csX(Dato(14))
        rs("A_IMPONIBILE").Value = csLong(Dato(15))
        rs("A_IMPOSTA").Value = csLong(Dato(16))
        rs("A_IMPORTO_BENI").Value = csLong(Dato(17))
        rs("A_IMPORTO_SERVIZI").Value = csLong(Dato(18))
        rs("A_NC_IMPONIBILE").Value = csLong(Dato(19))
        rs("A_NC_IMPOSTA").Value = csLong(Dato(20))
        rs("P_IMPONIBILE").Value = csLong(Dato(21))
        rs("P_IMPOSTA").Value = csLong(Dato(22))
        rs("P_IMPORTO_NO_IVA").Value = csLong(Dato(23))
        rs("P_NC_IMPONIBILE").Value = csLong(Dato(24))
        rs("P_NC_IMPOSTA").Value = csLong(Dato(25))

        ' ID_ANA is always 0 on import.
        rs("ID_ANA").Value = 0

        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviBL", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region

#Region "Importa FE"
    ''' <summary>
    ''' Filled by the FE fields of D records, and written at the E record only when ImportBL is
    ''' True.
    ''' </summary>
    Private NquadroFE As New Collection
    Private keyNquadroFE As Integer = 0
    ''' <summary>
    ''' Appends one FE row from slots Dato(1) to Dato(12). It uses the same numbering and error
    ''' handling as ScriviFA.
    ''' </summary>
    Private Sub ScriviFE(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM FE WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1

        rs("PARTITA_IVA").Value = Mid(Dato(1), 1, 11)
        rs("CODICE_FISCALE").Value = Mid(Dato(2), 1, 16)
        rs("DOC_RIEPILOGATIVO").Value = csX(Dato(3))
        rs("IVA_NON_ESPOSTA").Value = csX(Dato(4))
        ' Slot 5, NOLEGGIO_LEASING, is stored as read, while slots 3, 4 and 6 go through csX.
        rs("NOLEGGIO_LEASING").Value = Dato(5)
        rs("AUTOFATTURA").Value = csX(Dato(6))
        ' Both dates use csData: eight digits become the slashed form, and 00000000 becomes empty.
        rs("DATA_DOC").Value = csData(Dato(7))

        rs("DATA_REG").Value = csData(Dato(8))
        rs("N_DOC").Value = Mid(Dato(9), 1, 16)
        rs("IMPORTO").Value = csLong(Dato(10))
        rs("IMPOSTA").Value = csLong(Dato(11))
        rs("CONFERMA_IMPORTO").Value = csX(Dato(12))


        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviFE", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region


#Region "Importa NE"
    Private NquadroNE As New Collection
    Private keyNquadroNE As Integer = 0
    ''' <summary>
    ''' Appends one NE row from slots Dato(1) to Dato(8). It uses the same numbering and error
    ''' handling as ScriviFA.
    ''' </summary>
    Private Sub ScriviNE(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM NE WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1

        ' NE stores both identifiers, cut to 11 and 16 characters. Its only flag column is
        ' CONFERMA_IMPORTO.
        rs("PARTITA_IVA").Value = Mid(Dato(1), 1, 11)
        rs("CODICE_FISCALE").Value = Mid(Dato(2), 1, 16)

        rs("DATA_DOC").Value = csData(Dato(3))
        rs("DATA_REG").Value = csData(Dato(4))
        rs("N_DOC").Value = Mid(Dato(5), 1, 16)
        rs("IMPORTO").Value = csLong(Dato(6))
        rs("IMPOSTA").Value = csLong(Dato(7))
        rs("CONFERMA_IMPORTO").Value = csX(Dato(8))


        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviNE", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region

#Region "Importa DF"
    Private NquadroDF As New Collection
    Private keyNquadroDF As Integer = 0
    ''' <summary>
    ''' Appends one DF row from slots Dato(1) to Dato(5). It uses the same numbering and error
    ''' handling as ScriviFA.
    ''' </summary>
    Private Sub ScriviDF(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM DF WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1
        rs("CF").Value = Mid(Dato(1), 1, 16)
        ' DATA_OP is the only date that DF stores.
        rs("DATA_OP").Value = csData(Dato(2))
        rs("IMPORTO").Value = csLong(Dato(3))
        ' Slot 4 is stored uncut, as in ScriviFA and ScriviFE.
        rs("NOLEGGIO_LEASING").Value = Dato(4)
        rs("CONFERMA_IMPORTO").Value = csX(Dato(5))

        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviDF", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region

#Region "Importa FR"
    Private NquadroFR As New Collection
    Private keyNquadroFR As Integer = 0
    ''' <summary>
    ''' Appends one FR row from slots Dato(1) to Dato(10). It uses the same numbering and error
    ''' handling as ScriviFA.
    ''' </summary>
    Private Sub ScriviFR(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM FR WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1

        ' FR writes only PARTITA_IVA and has no CODICE_FISCALE column, so slot 2 is already the
        ' DOC_RIEPILOGATIVO flag.
        rs("PARTITA_IVA").Value = Mid(Dato(1), 1, 11)

        rs("DOC_RIEPILOGATIVO").Value = csX(Dato(2))

        rs("DATA_DOC").Value = csData(Dato(3))
        rs("DATA_REG").Value = csData(Dato(4))
        rs("IVA_NON_ESPOSTA").Value = csX(Dato(5))
        rs("OP_REV_CHARGE").Value = csX(Dato(6))
        rs("AUTOFATTURA").Value = csX(Dato(7))

        rs("IMPORTO").Value = csLong(Dato(8))
        rs("IMPOSTA").Value = csLong(Dato(9))
        rs("CONFERMA_IMPORTO").Value = csX(Dato(10))

        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviFR", False) <> "N" Then
            Resume Next
        End If
    End Sub

#End Region

#Region "Importa NR"
    Private NquadroNR As New Collection
    Private keyNquadroNR As Integer = 0
    ''' <summary>
    ''' Appends one NR row from slots Dato(1) to Dato(6). It uses the same numbering and error
    ''' handling as ScriviFA.
    ''' </summary>
    Private Sub ScriviNR(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM NR WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1

        ' NR's six slots are one identifier, two dates, two amounts and the confirmation flag.
        rs("PARTITA_IVA").Value = Mid(Dato(1), 1, 11)

        rs("DATA_DOC").Value = csData(Dato(2))
        rs("DATA_REG").Value = csData(Dato(3))

        rs("IMPORTO").Value = csLong(Dato(4))
        rs("IMPOSTA").Value = csLong(Dato(5))
        rs("CONFERMA_IMPORTO").Value = csX(Dato(6))

        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviNR", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region

#Region "Importa FN"
    Private NquadroFN As New Collection
    Private keyNquadroFN As Integer = 0
    ''' <summary>
    ''' Appends one FN row from slots Dato(1) to Dato(17). Text slots may have been joined from
    ''' continuation fields, and Mid cuts them to column width.
    ''' </summary>
    Private Sub ScriviFN(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)

        On Error GoTo errScrivi
        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM FN WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1
        rs("COGNOME").Value = Mid(Dato(1), 1, 24)
        rs("NOME").Value = Mid(Dato(2), 1, 20)
        rs("DATA_NASCITA").Value = csData(Dato(3))
        rs("COMUNE_NASCITA").Value = Mid(Dato(4), 1, 40)
        ' The province and country codes are cut to 2 and 3 characters, unlike the matching
        ' ScriviBL columns.
        rs("PROVINCIA_NASCITA").Value = Mid(Dato(5), 1, 2)
        rs("STATO_ESTERO_DOMICILIO").Value = Mid(Dato(6), 1, 3)
        rs("DENOMINAZIONE").Value = Mid(Dato(7), 1, 60)
        rs("CITTA_SEDE_LEGALE").Value = Mid(Dato(8), 1, 40)
        rs("STATO_ESTERO_SEDE_LEGALE").Value = Mid(Dato(9), 1, 3)
        rs("INDIRIZZO_SEDE_LEGALE").Value = Mid(Dato(10), 1, 40)
        rs("DATA_DOC").Value = csData(Dato(11))
        rs("DATA_REG").Value = csData(Dato(12))
        rs("N_DOC").Value = Mid(Dato(13), 1, 16)
        rs("NOLEGGIO_LEASING").Value = Mid(Dato(14), 1, 1)
        rs("IMPORTO").Value = csLong(Dato(15))
        rs("IMPOSTA").Value = csLong(Dato(16))
        rs("CONFERMA_IMPORTO").Value = csX(Dato(17))

        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviFN", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region

#Region "Importa TU"
    Private NquadroTU As New Collection
    Private keyNquadroTU As Integer = 0
    ''' <summary>
    ''' Appends one TU row from slots Dato(1) to Dato(14). Text slots may have been joined from
    ''' continuation fields, and Mid cuts them to column width.
    ''' </summary>
    Private Sub ScriviTU(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)

        On Error GoTo errScrivi
        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM TU WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1


        rs("COGNOME").Value = Mid(Dato(1), 1, 24)
        rs("NOME").Value = Mid(Dato(2), 1, 20)
        rs("DATA_NASCITA").Value = csData(Dato(3))
        rs("COMUNE_NASCITA").Value = Mid(Dato(4), 1, 40)
        rs("PROVINCIA_NASCITA").Value = Mid(Dato(5), 1, 2)
        ' Slots 6 and 8 are the appended residence text columns, each cut to 40 characters.
        rs("CITTA_ESTERO_RESIDENZA").Value = Mid(Dato(6), 1, 40)
        rs("STATO_ESTERO_RESIDENZA").Value = Mid(Dato(7), 1, 3)
        rs("INDIRIZZO_RESIDENZA").Value = Mid(Dato(8), 1, 40)

        rs("DATA_DOC").Value = csData(Dato(9))
        rs("DATA_REG").Value = csData(Dato(10))
        rs("N_DOC").Value = Mid(Dato(11), 1, 16)

        rs("IMPORTO").Value = csLong(Dato(12))
        rs("IMPOSTA").Value = csLong(Dato(13))
        rs("CONFERMA_IMPORTO").Value = csX(Dato(14))
        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviTU", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region

#Region "Importa SE"
    Private NquadroSE As New Collection
    Private keyNquadroSE As Integer = 0
    ''' <summary>
    ''' Appends one SE row from slots Dato(1) to Dato(17). ID_ANA always starts at 0.
    ''' </summary>
    Private Sub ScriviSE(ByVal ID As Long, ByVal CodiceAna As String, ByVal ParamArray Dato() As String)
        On Error GoTo errScrivi

        Dim rs As New Recordset
        Dim NumeroRecordAperti As Long
        NumeroRecordAperti = 0
        rs.Open("SELECT * FROM SE WHERE ID=" & ID & "", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        If Not rs.EOF Then
            rs.MoveLast()
            rs.MoveFirst()
            NumeroRecordAperti = rs.RecordCount
        End If

        Dim i As Integer
        For i = LBound(Dato) To UBound(Dato)

            If IsNothing(Dato(i)) = True Then
                Dato(i) = ""
            End If
        Next
        rs.AddNew()
        rs("ID").Value = ID
        rs("CodiceAna").Value = CodiceAna
        rs("PROGRESSIVO").Value = NumeroRecordAperti + 1

        rs("COGNOME").Value = Mid(Dato(1), 1, 24)
        rs("NOME").Value = Mid(Dato(2), 1, 20)
        rs("DATA_NASCITA").Value = csData(Dato(3))
        rs("COMUNE_NASCITA").Value = Mid(Dato(4), 1, 40)
        rs("PROVINCIA_NASCITA").Value = Mid(Dato(5), 1, 2)
        rs("STATO_ESTERO_DOMICILIO").Value = Mid(Dato(6), 1, 3)
        rs("DENOMINAZIONE").Value = Mid(Dato(7), 1, 60)
        rs("CITTA_SEDE_LEGALE").Value = Mid(Dato(8), 1, 40)
        rs("STATO_ESTERO_SEDE_LEGALE").Value = Mid(Dato(9), 1, 3)
        rs("INDIRIZZO_SEDE_LEGALE").Value = Mid(Dato(10), 1, 40)
        ' SE has CODICE_IVA at slot 11 and no NOLEGGIO_LEASING. Its dates and document number
        ' therefore sit one slot later than FN's, while the amounts share slots 15 and 16.
        rs("CODICE_IVA").Value = Mid(Dato(11), 1, 16)
        rs("DATA_DOC").Value = csData(Dato(12))
        rs("DATA_REG").Value = csData(Dato(13))
        rs("N_DOC").Value = Mid(Dato(14), 1, 16)
        rs("IMPORTO").Value = csLong(Dato(15))
        rs("IMPOSTA").Value = csLong(Dato(16))
        rs("CONFERMA_IMPORTO").Value = csX(Dato(17))
        rs("ID_ANA").Value = 0
        rs.Update()
        rs.Close()

        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " ScriviSE", False) <> "N" Then
            Resume Next
        End If
    End Sub
#End Region


#Region "Funzioni di conversione"


    ''' <summary>
    ''' Returns "X" for "1". Everything else, including "0", a blank or spaces, gives "".
    ''' </summary>
    Private Function csX(ByVal val As String) As String

        Dim Appoggio As String = ""

        ' The comparison is exact. Values arriving here were trimmed when they were collected, and
        ' "0", a space or "X" itself all give the empty string.
        If val = "1" Then
            Appoggio = "X"
        End If

        Return Appoggio
    End Function

    ''' <summary>
    ''' Blank or non-numeric text gives 0, and other text is converted implicitly. Example:
    ''' "000000000000150" gives 150. A 16-character value always fits in a Long.
    ''' </summary>
    Private Function csLong(ByVal val As String) As Long
        Dim Appoggio_Long As Long = 0
        ' Blank text is set to "0" first, so IsNumeric then sees "0" and the assignment below
        ' never receives an empty string.
        If Trim(val) = "" Then val = "0"
        If IsNumeric(val) = False Then val = "0"

        ' The assignment converts using Visual Basic's String-to-Long rules, which accept leading
        ' zeros and a leading sign. Example: "-0000000000005" gives -5.
        Appoggio_Long = val
        Return Appoggio_Long
    End Function

    ''' <summary>
    ''' An 8-digit string is split into two, two and four digits separated by slashes, so 12345678
    ''' becomes 12/34/5678. "00000000", a blank or non-numeric text gives "". Numeric text of any
    ''' other length is returned unchanged.
    ''' </summary>
    Private Function csData(ByVal val As String) As String

        Dim Appoggio As String = ""

        ' The 00000000 test is made on the trimmed text, so a padded all-zero value is cleared as
        ' well.
        If Trim(val) = "00000000" Then val = ""
        ' IsNumeric of an empty string is False, so a cleared or blank value stays empty and skips
        ' the reformatting below.
        If IsNumeric(val) = False Then val = ""

        If Len(val) = 8 Then
            val = Mid$(val, 1, 2) & "/" & Mid(val, 3, 2) & "/" & Mid(val, 5, 4)
        End If
        Appoggio = val
        Return Appoggio
    End Function

    ''' <summary>
    ''' Removes the first cover page matching company, year and data type, together with its rows in
    ''' every detail table. The detail rows are deleted before the cover page itself. ANNO is
    ''' compared as a quoted string.
    ''' </summary>
    Private Sub EliminaModelloAnnualeEsistente(ByVal CodiceAna As String, ByVal AnnoDaCancellare As String, ByVal TipoDatiDaCancellare As String)
        On Error GoTo errScrivi

        Dim rsC As New Recordset
        Dim ID As Long
        ' Single quotes are doubled, so a value containing an apostrophe still forms a valid
        ' literal.
        rsC.Open("SELECT ID FROM AB_FRONTESPIZIO WHERE CodiceAna='" & Replace(CodiceAna, "'", "''") & "' AND ANNO='" & Replace(AnnoDaCancellare, "'", "''") & "' AND TIPO_DATI='" & Replace(TipoDatiDaCancellare, "'", "''") & "'", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not rsC.EOF Then
            ' The ID is copied before the recordset is closed, and every delete below uses only
            ' this number.
            ID = rsC("ID").Value
            rsC.Close()
            ' The detail tables are cleared in a fixed order, FA first and SE last, each by the
            ' cover page ID.
            Base.Execute("DELETE * FROM FA WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM SA WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM BL WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM FE WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM NE WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM DF WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM FR WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM NR WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM FN WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM TU WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM SE WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM AB_FRONTESPIZIO WHERE ID=" & ID & "")
        Else
            rsC.Close()
        End If
        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " EliminaModelloAnnualeEsistente", False) <> "N" Then
            ' With Resume Next, a failing delete is skipped and the remaining ones still run,
            ' including the one on AB_FRONTESPIZIO.
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' This is the periodic form of the delete above. It also matches the period held in Mese.
    ''' </summary>
    Private Sub EliminaModelloPeriodicoEsistente(ByVal CodiceAna As String, ByVal AnnoDaCancellare As String, ByVal PeridoDaCancellare As String, ByVal TipoDatiDaCancellare As String)
        On Error GoTo errScrivi

        Dim rsC As New Recordset
        Dim ID As Long
        ' The period is compared as quoted text against the Mese column, matching the string that
        ' the periodic cover-page insert stores in MESE.
        rsC.Open("SELECT ID FROM AB_FRONTESPIZIO WHERE CodiceAna='" & Replace(CodiceAna, "'", "''") & "' AND ANNO='" & Replace(AnnoDaCancellare, "'", "''") & "' AND Mese='" & Replace(PeridoDaCancellare, "'", "''") & "' AND TIPO_DATI='" & Replace(TipoDatiDaCancellare, "'", "''") & "'", Base, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        If Not rsC.EOF Then
            ID = rsC("ID").Value
            rsC.Close()
            Base.Execute("DELETE * FROM FA WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM SA WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM BL WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM FE WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM NE WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM DF WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM FR WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM NR WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM FN WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM TU WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM SE WHERE ID=" & ID & "")
            Base.Execute("DELETE * FROM AB_FRONTESPIZIO WHERE ID=" & ID & "")
        Else
            rsC.Close()
        End If
        Exit Sub
errScrivi:
        If GestioneERRORE(Err.Number, Err.Description, Me.Text & " EliminaModelloAnnualeEsistente", False) <> "N" Then
            Resume Next
        End If
    End Sub

#End Region


#End Region

End Class
