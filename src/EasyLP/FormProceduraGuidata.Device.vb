Partial Public Class FormProceduraGuidata

    ''' <summary>
    ''' Index of the next port to probe in ricautComs. btnRicercaAut_Click resets it, and each
    ''' Timer1 tick advances it by one.
    ''' </summary>
    Private ricautInd As Integer
    ''' <summary>
    ''' Output mode as last known. Each test tick sets it from register 13, a successful write in
    ''' btnAutMan_Click flips it, and fermaTest clears it. While it is True, the mA box is not
    ''' overwritten.
    ''' </summary>
    Private manuale As Boolean
    'bit della parola di stato (registro 12) per spia, nell'ordine di spie()
    Private Shared ReadOnly bitSpie() As Integer = {0, 3, 8, 9, 10, 11, 12, 14, 15}

#Region "Dispositivo"
    'registri letti dal dispositivo sulla porta scelta; vuoto se non risponde
    Private Function leggiReg(ByVal ind As Integer, ByVal n As Integer) As Integer()
        ' An empty array signals failure; callers test Length = 0, never Nothing.
        Dim r() As Integer = {}
        If apriPorta() Then
            r = mRtu.Read_Holding_Registers(ind, n)
            ' The port is closed after every read, so each call reopens it through apriPorta.
            mCom.Serial_Close()
        End If
        Return r
    End Function

    Private Function scriviReg(ByVal ind As Integer, ByVal n As Integer, ByVal dati() As Integer) As Boolean
        If Not apriPorta() Then Return False
        ' A write counts as done when the reply is non-empty. The return value is set before the
        ' port is closed.
        scriviReg = mRtu.Write_Multiple_Register(ind, n, dati).Length > 0
        mCom.Serial_Close()
    End Function

    'offline: messaggio e True (nessuna porta viene aperta)
    Private Function richiedeDispositivo() As Boolean
        ' Callers return at once when this is True, so no device access happens while offline.
        If offline Then visualizzaMsgErrore(My.Resources.serveDispositivo)
        Return offline
    End Function

    Private Sub btnOffline_Click(sender As Object, e As EventArgs) Handles btnOffline.Click
        ' Stays True until leggiDatiDispositivo clears it.
        offline = True
        mostraStato(4)
    End Sub

    Private Sub btnRicercaAut_Click(sender As Object, e As EventArgs) Handles btnRicercaAut.Click
        ' Snapshot of the port names probed by Timer1_Tick. If it is empty, the first tick reports
        ' that the search failed.
        ricautComs = IO.Ports.SerialPort.GetPortNames()
        ricautInd = 0
        pBarRicercaAut.Value = 0
        Timer1.Start()
    End Sub

    'una porta per tick: registri 0-3 all'indirizzo 1, il codice del modello scelto la seleziona
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer stays stopped while a port is probed. It restarts only on a mismatch, so
        ' finding a port or running out of ports ends the search.
        Timer1.Stop()
        If ricautInd >= ricautComs.Length Then
            visualizzaMsgErrore(My.Resources.ricercaFallita)
            Return
        End If
        Dim p As String = ricautComs(ricautInd)
        ricautInd += 1
        ' Share of ports tried, in integer steps; for example, 2 of 3 ports gives 2*100\3 = 66.
        pBarRicercaAut.Value = ricautInd * 100 \ ricautComs.Length
        Dim r() As Integer = {}
        Try
            ' An exception from opening or reading leaves r empty, and the port counts as not
            ' matching.
            mCom.Serial_Open(p, 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 300, IO.Ports.Handshake.None)
            mRtu.Modbus_setSerial(mCom)
            mRtu.Address = 1
            mRtu.nRetry = 1
            mRtu.Timeout = 300
            r = mRtu.Read_Holding_Registers(0, 4)
        Catch ex As Exception
        End Try
        ' Closed in every case before the result is checked, so leggiDatiDispositivo can reopen it
        ' through leggiReg.
        mCom.Serial_Close()
        ' A match needs all four registers and register 0 equal to the code chosen for the current
        ' model.
        If r.Length = 4 AndAlso r(0) = perModello(121, 120, 1120, 1121) Then
            ' Added only if not already listed, then selected. The send routines open
            ' cmbModbusCom.SelectedItem, so they use this port.
            If Not cmbModbusCom.Items.Contains(p) Then cmbModbusCom.Items.Add(p)
            cmbModbusCom.SelectedItem = p
            leggiDatiDispositivo()
        Else
            Timer1.Start()
        End If
    End Sub

    'pagina del dispositivo: firmware, numero di serie (2-3), TAG (48-55, due caratteri per registro)
    Private Sub leggiDatiDispositivo()
        ' Cleared before the reads, so it stays False even if they fail.
        offline = False
        Dim r() As Integer = leggiReg(0, 4)
        Dim t() As Integer = leggiReg(48, 8)
        ' Or evaluates both sides. If either read is empty, no field on the page changes.
        If r.Length = 0 Or t.Length = 0 Then
            visualizzaMsgErrore(My.Resources.erroreLettura)
            Return
        End If
        impostaFw(r(1))
        ' Register 2 is the high word and register 3 the low word; for example, 1 and 2 give
        ' 65538. CLng keeps a high word of &H8000 or more from turning negative after the shift.
        txtNumSerie.Text = CStr(CLng(r(2)) << 16 Or r(3))
        Dim s As String = ""
        For Each w As Integer In t
            ' High byte first; for example, &H4142 becomes "AB". The Trim below removes space and
            ' NUL padding.
            s &= ChrW(w >> 8) & ChrW(w And &HFF)
        Next
        txtTAG.Text = s.Trim(" "c, ChrW(0))
        mostraStato(3)
    End Sub

    'T121: firmware >= 2.00 e' il nuovo (newfw = 1)
    Private Sub impostaFw(ByVal v As Integer)
        fw = v
        ' Stored in hundredths; for example, 205 shows as "2.05".
        txtVersione.Text = (fw / 100).ToString("0.00")
        ' Only device 0 updates newfw and the firmware combo, from 200 up; for example, 199 gives
        ' 0 and 200 gives 1. The other devices keep their current newfw.
        If device = 0 Then
            newfw = If(fw >= 200, 1, 0)
            ComboBoxVersioneFW.SelectedIndex = newfw
        End If
    End Sub

    Private Sub btnEditTag_Click(sender As Object, e As EventArgs) Handles btnEditTag.Click
        ' Nothing in this file makes the box read-only again.
        txtTAG.ReadOnly = False
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        If richiedeDispositivo() Then Return
        ' Register 1 alone, the same word that leggiDatiDispositivo takes as r(1).
        Dim r() As Integer = leggiReg(1, 1)
        If r.Length = 0 Then
            visualizzaMsgErrore(My.Resources.erroreLettura)
        Else
            impostaFw(r(0))
        End If
    End Sub
#End Region

#Region "Rilettura e invio"
    Private Shared Function campo(ByVal w As Integer, ByVal da As Integer, ByVal nbit As Integer) As Integer
        ' Extracts nbit bits starting at bit da; for example, campo(&H1A05, 8, 2) = &H1A And 3 =
        ' 2.
        Return (w >> da) And ((1 << nbit) - 1)
    End Function

    Private Shared Function s16(ByVal w As Integer) As Integer
        ' Sign-extends a 16-bit word: &HFFFF gives -1 and &H0064 gives 100.
        Return (w Xor &H8000) - &H8000
    End Function

    'la configurazione del dispositivo nelle pagine, come il caricamento da file, poi la pagina ingresso
    Private Sub btnModCfg_Click(sender As Object, e As EventArgs) Handles btnModCfg.Click, btnLoadS311A.Click
        If richiedeDispositivo() Then Return
        pBar2.Value = 0
        ' The start address and count match what the send routines write: 8 words at 256 for
        ' device 0, 7 at 256 for device 3, and 6 at &H25 for devices 1 and 2.
        Dim r() As Integer = leggiReg(perModello(256, &H25, &H25, 256), perModello(8, 6, 6, 7))
        If r.Length = 0 Then
            visualizzaMsgErrore(My.Resources.erroreLettura)
            Return
        End If
        ' A single read, so the bar jumps straight from 0 to 100.
        pBar2.Value = 100
        decodificaCfg(r)
    End Sub

    'inverso di getDatiXmodbus* (stesse parole e campi di bit)
    Private Sub decodificaCfg(ByVal r() As Integer)
        Dim w0 As Integer = r(0), w1 As Integer = r(1)
        setStato9(0, {0, 0}, "")
        Select Case device
            Case 0, 3
                ' Devices 0 and 3 share one layout: scale start and end as floats from indexes 2
                ' and 4, and the offset in signed hundredths at 6. For example, &HFF9C gives
                ' -1.00.
                Dim inizio As Single = frmOffset.getFloat(r, 2), fondo As Single = frmOffset.getFloat(r, 4)
                Dim offset As Single = CSng(s16(r(6)) / 100)
                If device = 0 Then
                    ' w0 holds bits 0-7 sensor, 8-9 unit, 10 wire count, 11-12 CJC and 13-14
                    ' J3open. w1 holds bits 0-1 inversion, 2-3 over-range, 4-5 fault and 8-11
                    ' filter.
                    setStato10(campo(w0, 0, 8), campo(w0, 8, 2), inizio, fondo, offset, campo(w0, 11, 2), campo(w0, 10, 1), True)
                    ' newfw comes from the last impostaFw, not from this read. With old firmware,
                    ' r(7) is ignored and 3400 is used, as in loadCfgDaFile.
                    setStato11_new(campo(w0, 13, 2), campo(w1, 0, 2), campo(w1, 2, 2), campo(w1, 4, 2), If(newfw = 1, r(7), 3400), campo(w1, 8, 4))
                Else
                    setStato19_file(campo(w0, 0, 8), campo(w0, 8, 2), inizio, fondo, offset, campo(w0, 11, 2), campo(w0, 10, 1), True)
                    ' setStato20 reads Inpt_typeK121.SelectedIndex, so it must run after
                    ' setStato19_file.
                    setStato20(Inpt_typeK121.SelectedIndex, campo(w0, 13, 2), campo(w1, 0, 2), campo(w1, 2, 2), campo(w1, 4, 2), campo(w1, 8, 4))
                End If
            Case 1
                ' Devices 1 and 2 send the scale in signed tenths (1000 gives 100.0), a float
                ' offset from index 4, and a 4-bit input filter at bits 11-14.
                setStato13(campo(w0, 0, 8), campo(w0, 8, 2), CSng(s16(r(2)) / 10), CSng(s16(r(3)) / 10), frmOffset.getFloat(r, 4), campo(w0, 11, 4), campo(w0, 10, 1))
                setStato14(campo(w1, 0, 2), campo(w1, 2, 2), campo(w1, 4, 2), campo(w1, 8, 4))
            Case Else
                setStato16(campo(w0, 0, 8), campo(w0, 8, 2), CSng(s16(r(2)) / 10), CSng(s16(r(3)) / 10), frmOffset.getFloat(r, 4), campo(w0, 11, 4), campo(w0, 10, 1), 1)
                setStato17(campo(w1, 0, 2), campo(w1, 2, 2), campo(w1, 4, 2), campo(w1, 8, 4))
        End Select
        ' The same state numbers serve as the input page in testoReport.
        mostraStato(perModello(10, 13, 16, 19))
    End Sub

#End Region

#Region "Test"
    Private Function timerTest() As Timer
        Return perModello(Timer2, Timer3, Timer4, Timer5)
    End Function

    Private Function spie() As Panel()
        ' Panels line up with bitSpie by index. Devices 1 and 2 have seven panels, so only bits
        ' 0-12 are shown. Devices 0 and 3 have nine and also show bits 14 and 15.
        Return perModello(Of Panel())({pnlFlagInterno, pnlFlag3, pnlFlag8, pnlFlag9, pnlFlag10, pnlFlag11, pnlFlag12, pnlFlag14, pnlFlag15},
            {pnlFlagInternoT120, pnlFlag3T120, pnlFlag8T120, pnlFlag9T120, pnlFlag10T120, pnlFlag11T120, pnlFlag12T120},
            {pnlFlagInternoTK120, pnlFlag3TK120, pnlFlag8TK120, pnlFlag9TK120, pnlFlag10TK120, pnlFlag11TK120, pnlFlag12TK120},
            {pnlFlagInternoK121, pnlFlag3K121, pnlFlag8K121, pnlFlag9K121, pnlFlag10K121, pnlFlag11K121, pnlFlag12K121, pnlFlag14K121, pnlFlag15K121})
    End Function

    Private Sub accendiSpie(ByVal w As Integer)
        Dim p() As Panel = spie()
        For i As Integer = 0 To p.Length - 1
            ' The bit is isolated before the comparison; for example, w = &H0101 lights the panels
            ' for bits 0 and 8.
            p(i).BackColor = If((w >> bitSpie(i) And 1) = 1, Color.Lime, Color.DimGray)
        Next
    End Sub

    'pagina di test: configurazione in prova nelle etichette, poi la lettura periodica
    Private Sub btnTestCfg_Click(sender As Object, e As EventArgs) Handles btnTestCfg.Click
        If richiedeDispositivo() Then Return
        Dim l() As Label = perModello(Of Label())({lblTestSensore, lblTestInizioScala, lblTestFondoScala, lblTestNfili, lblTestUscita, lblTestFiltro},
            {lblSensoreTT120, lblInizioScalaTT120, lblFineScalaTT120, lblNfiliTT120, lblUscitaTT120, lblFiltroTT120},
            {lblSensoreTK120, lblInizioScalaTK120, lblFineScalaTK120, lblNfiliTK120, lblUscitaTK120, lblFiltroTK120},
            {lblTestSensoreK121, lblTestInizioScalaK121, lblTestFondoScalaK121, lblTestNfiliK121, lblTestUscitaK121, lblTestFiltroK121})
        Dim v() As Control = perModello(Of Control())({Inpt_type, txtInizioScala, txtFondoScala, cmbNfili, cmbOutInv, cmbFilter},
            {cmbSensoreT120, txtInizioScalaT120, txtFineScalaT120, cmbNfiliT120, cmbOutModeT120, cmbOutFilterT120},
            {cmbSensoreK120, txtInizioScalaK120, txtFineScalaK120, cmbNfiliK120, cmbUscitaModoK120, cmbUscitaFiltroK120},
            {Inpt_typeK121, txtInizioScalaK121, txtFondoScalaK121, cmbNfiliK121, cmbOutInvK121, cmbFilterK121})
        Dim u As ComboBox = perModello(cmbTempUnit, cmbUnitaMisuraT120, cmbUnitaMisuraK120, cmbTempUnitK121)
        For i As Integer = 0 To 5
            ' Rows 1 and 2, the scale limits, get the unit appended; for example, "100" becomes
            ' "100 " followed by the unit text.
            l(i).Text = v(i).Text & If(i = 1 Or i = 2, " " & u.Text, "")
        Next
        perModello(cmbTestTempUnit, cmbUnitaMisuraTT120, cmbUnitaMisuraTK120, cmbTestTempUnitK121).SelectedIndex = u.SelectedIndex
        perModello(lblValMis, lblUnitaMisuraTT120, lblUnitaMisuraTK120, lblValMisK121).Text = u.Text
        ' The same state numbers are checked in TimerTest_Tick and in the tab-change handler.
        mostraStato(perModello(12, 15, 18, 21))
        ' The first reading arrives on the first tick, not here.
        timerTest().Start()
    End Sub

    Private Function boxmA() As TextBox
        Return perModello(txtOutmA, txtUscitamATT120, txtUscitamATK120, txtOutmAK121)
    End Function

    'registri 4-15: misura, mA (non mentre si scrive quello manuale), %, CJC (T121, K121), parola di stato,
    'modo uscita; l'errore in txtStato (T121) o nella casella della misura (gli altri modelli)
    Private Sub TimerTest_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick, Timer3.Tick, Timer4.Tick, Timer5.Tick
        timerTest().Stop()
        ' Registers 4-15: measure at r(0), mA at r(2), % at r(4) and CJC at r(6), each read as a
        ' float starting at that index. The status word (register 12) is r(8), and the mode
        ' (register 13) is r(9).
        Dim r() As Integer = leggiReg(4, 12)
        Dim mis As TextBox = perModello(txtValMis, txtMisuraTT120, txtMisuraTK120, txtValMisK121)
        If r.Length = 0 Then
            ' Device 0 shows the error in txtStato; the other devices show it in their measure
            ' box.
            perModello(txtStato, mis, mis, mis).Text = My.Resources.erroreLettura
        Else
            txtStato.Text = ""
            mis.Text = frmOffset.getFloat(r, 0).ToString("0.00")
            ' Only 1 means manual; any other value counts as automatic.
            manuale = r(9) = 1
            ' Skipped while the output is manual or the box has focus, so a value being typed is
            ' not replaced.
            If Not manuale And Not boxmA().Focused Then boxmA().Text = frmOffset.getFloat(r, 2).ToString("0.00")
            Dim perc As Single = frmOffset.getFloat(r, 4)
            perModello(txtOutPerc, txtUscitaPercTT120, txtUscitaPercTK120, txtOutPercK121).Text = perc.ToString("0.0")
            ' Clamped to the bar's range; for example, 104.6 gives 100, -3 gives 0, and 42.7 gives
            ' 43.
            perModello(pBarTest, pBarT120, pBarK120, pBarTestK121).Value = CInt(Math.Max(0, Math.Min(100, perc)))
            ' Devices 1 and 2 have no CJC box, so Nothing skips the update.
            Dim cjc As TextBox = perModello(txtCJC, Nothing, Nothing, txtCJCK121)
            If cjc IsNot Nothing Then cjc.Text = frmOffset.getFloat(r, 6).ToString("0.00")
            accendiSpie(r(8))
            mostraModo()
        End If
        ' The loop continues only while the state is still the test page; otherwise the timer
        ' stays stopped.
        If stato = perModello(12, 15, 18, 21) Then timerTest().Start()
    End Sub

    Private Sub mostraModo()
        perModello(lblTestAutMan, lblAutManTT120, lblAutManTK120, lblTestAutManK121).Text = If(manuale, My.Resources.uscitaManuale, My.Resources.uscitaAutomatica)
    End Sub

    'registro 13: 0 automatico, 1 manuale con i mA scritti nella casella (14-15)
    Private Sub btnAutMan_Click(sender As Object, e As EventArgs) Handles btnAutMan.Click, btnAutManTT120.Click, btnAutManTK120.Click, btnAutManK121.Click
        ' Three words: the mode for register 13, then the mA float for registers 14-15.
        Dim d(2) As Integer
        Dim mA As Single
        If Not manuale Then
            ' Switching to manual needs a parsable mA value; otherwise nothing is written.
            If Not Single.TryParse(boxmA().Text, mA) Then Return
            d(0) = 1
            frmOffset.setFloat(d, 1, mA)
        End If
        ' Going to manual writes three words (1 plus the float); going back writes d(0) = 0 alone.
        ' The mode flips only when the write is acknowledged.
        If scriviReg(13, If(manuale, 1, 3), d) Then manuale = Not manuale
        mostraModo()
    End Sub

    'uscendo dalla pagina di test: timer fermo e uscita in automatico
    Private Sub fermaTest()
        ' A stopped timer means no test is running, so no write is made.
        If Not timerTest().Enabled Then Return
        timerTest().Stop()
        ' The write's result is not checked; the mode is set to automatic either way.
        scriviReg(13, 1, {0})
        manuale = False
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If stato <> perModello(12, 15, 18, 21) Then fermaTest()
    End Sub
#End Region

#Region "Report"
    Private Sub btnReport_Click(sender As Object, e As EventArgs) Handles btnReport1.Click, btnReport2.Click
        Dim dlg As New SaveFileDialog With {.Filter = "*.txt|*.txt"}
        ' btnReport2 produces the test report, which includes the test page, output mode and
        ' indicator lights.
        If dlg.ShowDialog() = DialogResult.OK Then IO.File.WriteAllText(dlg.FileName, testoReport(sender Is btnReport2))
    End Sub

    Private Shared Function casella(ByVal x As Control) As Boolean
        ' Only these control types become report rows.
        Return TypeOf x Is ComboBox Or TypeOf x Is TextBox Or TypeOf x Is NumericUpDown
    End Function

    'l'etichetta piu' vicina a sinistra di v che ne affianca la riga (anche su piu' righe di testo)
    Private Shared Function etichetta(ByVal v As Control) As Label
        ' The label must start left of v, with v's vertical centre within 10 px of the label's
        ' span. The one with the largest Left is the nearest.
        Dim y As Integer = v.Top + v.Height \ 2
        Return v.Parent.Controls.OfType(Of Label)().Where(Function(l) l.Left < v.Left And y > l.Top - 10 And y < l.Bottom + 10).OrderBy(Function(l) l.Left).LastOrDefault()
    End Function

    'riga del report di una casella: didascalia (la k-esima riga non vuota dell'etichetta, k l'ordine dall'alto
    'delle caselle che affianca), valore e l'etichetta attaccata a destra (unita')
    Private Shared Function rigaReport(ByVal v As Control) As String
        Dim l As Label = etichetta(v), r As String = v.Text
        If l IsNot Nothing Then
            Dim righe() As String = l.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim k As Integer = v.Parent.Controls.Cast(Of Control)().Count(Function(x) casella(x) AndAlso x.Top < v.Top AndAlso etichetta(x) Is l)
            If k < righe.Length Then r = righe(k) & ": " & r
        End If
        ' The unit label starts at most 10 px right of v, with its top within 10 px of v's top.
        Dim u As Label = v.Parent.Controls.OfType(Of Label)().FirstOrDefault(Function(x) x.Left >= v.Right And x.Left - v.Right <= 10 And Math.Abs(x.Top - v.Top) <= 10)
        Return If(u Is Nothing, r, r & " " & u.Text)
    End Function

    'configurazione: pagine dispositivo, ingresso e uscita; test: anche la pagina di test, modo uscita e spie
    Private Function testoReport(ByVal test As Boolean) As String
        Dim ing As Integer = perModello(10, 13, 16, 19)
        Dim s As New Text.StringBuilder
        ' tabs is indexed by the same numbers that mostraStato uses for its states. Only controls
        ' placed directly on each tab are scanned.
        For Each n As Integer In If(test, {3, ing, ing + 1, perModello(12, 15, 18, 21)}, {3, ing, ing + 1})
            For Each v As Control In tabs(n).Controls
                ' Empty boxes are left out of the report.
                If casella(v) AndAlso v.Text <> "" Then s.AppendLine(rigaReport(v))
            Next
            s.AppendLine()
        Next
        If test Then
            s.AppendLine(perModello(lblTestAutMan, lblAutManTT120, lblAutManTK120, lblTestAutManK121).Text)
            Dim p() As Panel = spie()
            For i As Integer = 0 To p.Length - 1
                ' Bit 0 is labelled "Int." and the others by bit number, for example "Int. ON  3
                ' OFF  ". The state shown is the panel colour set by the last test tick.
                s.Append(If(bitSpie(i) = 0, "Int.", CStr(bitSpie(i))) & If(p(i).BackColor = Color.Lime, " ON  ", " OFF  "))
            Next
            s.AppendLine()
        End If
        Return s.ToString()
    End Function
#End Region
End Class
