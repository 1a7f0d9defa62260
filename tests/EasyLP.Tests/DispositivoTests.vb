'Ricerca, offline, rilettura, test e report con lo stand-in del dispositivo, poi le regole
Public Class DispositivoTests
    Implements IDisposable
    ''' <summary>
    ''' xUnit builds a new instance for each test and disposes it afterwards, so Testi holds only
    ''' this test's messages.
    ''' </summary>
    ReadOnly msg As New Messaggi
    'misura 25.5, 12 mA, 150 %, CJC 21.25, stato: bit 0, 3 e 15
    ReadOnly vivi() As String = {"4=0x41CC", "6=0x4140", "8=0x4316", "10=0x41AA", "12=0x8009"}

    Sub Dispose() Implements IDisposable.Dispose
        msg.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the search without a message loop: Timer1_Tick is called by hand until the form
    ''' disables Timer1.
    ''' </summary>
    Sub Ricerca(f As EasyLP.FormProceduraGuidata)
        Clic(f, "btnRicercaAut")
        Do While f.Timer1.Enabled
            Chiama(f, "Timer1_Tick", f.Timer1, EventArgs.Empty)
        Loop
    End Sub

    'la ricerca accetta solo il codice del modello scelto (T121 121, T120 120)
    <Theory, InlineData(0, True), InlineData(1, False)>
    Sub RicercaModello(d As Integer, trovato As Boolean)
        Dim f = Forma(d)
        ' Forma added the port; removing it lets the assert check that the search puts it back and
        ' selects it.
        f.cmbModbusCom.Items.Remove(Porta)
        ' Register 0 is the model code compared by the search, and 1 = 210 shows as 2.10.
        ' Registers 2 = 1 and 3 = 2 give serial 1 × 65536 + 2 = 65538, and 48–50 give the tag
        ' TAG1.
        Using dev As New Dispositivo("0=121", "1=210", "2=1", "3=2", "48=0x5441", "49=0x4731", "50=0x2020")
            Ricerca(f)
            Assert.Equal(trovato, f.cmbModbusCom.Items.Contains(Porta) AndAlso Porta.Equals(f.cmbModbusCom.SelectedItem))
            Assert.Equal(If(trovato, 3, 2), Campo(f, "stato"))
            If trovato Then
                ' Formatting follows the current culture, hence ToString instead of a literal.
                Assert.Equal({(2.1).ToString("0.00"), "65538", "TAG1"}, {f.txtVersione.Text, f.txtNumSerie.Text, f.txtTAG.Text})
                Assert.Equal(1, f.ComboBoxVersioneFW.SelectedIndex)
                Assert.Empty(msg.Testi)
            Else
                ' A wrong model code counts as not found, giving exactly one ricercaFallita
                ' message.
                Assert.Equal({Testo("ricercaFallita")}, msg.Testi)
            End If
        End Using
    End Sub

    <Fact>
    Sub RicercaSenzaDispositivo()
        Dim f = Forma(0)
        ' With nothing answering on the port, the search still runs to the end of the bar and
        ' reports failure once.
        Ricerca(f)
        Assert.Equal(100, f.pBarRicercaAut.Value)
        Assert.Equal({Testo("ricercaFallita")}, msg.Testi)
    End Sub

    <Fact>
    Sub Offline()
        Using dev As New Dispositivo("0=121")
            Dim f = Forma(0)
            ' The device process is running, so any frame actually sent would reach it.
            Clic(f, "btnOffline")
            Assert.Equal(4, Campo(f, "stato"))
            Clic(f, "btnNuovaCfg")
            ' The three buttons, plus the send handler invoked for btnSendS311A, must each refuse,
            ' giving four identical messages.
            For Each b In {"Btn_InviaCfg", "btnModCfg", "btnTestCfg"}
                Clic(f, b)
            Next
            Chiama(f, "Btn_InviaCfg_Click", f.btnSendS311A, EventArgs.Empty)
            Assert.Equal(Enumerable.Repeat(Testo("serveDispositivo"), 4), msg.Testi)
            ' Register 64 still absent from the dump: nothing was written to the device.
            Assert.False(dev.Dump().ContainsKey(64))
            'la ricerca automatica dalla pagina di connessione esce dall'offline
            Clic(f, "btnIndietro")
            Clic(f, "btnIndietro")
            Ricerca(f)
            Assert.Equal(3, Campo(f, "stato"))
            Assert.False(Campo(f, "offline"))
        End Using
    End Sub

    'inviata, poi riletta con btnModCfg: le pagine salvano lo stesso file
    <Theory, InlineData(0), InlineData(1), InlineData(2), InlineData(3)>
    Sub InviaRileggi(d As Integer)
        Using dev As New Dispositivo()
            Dim f = Forma(d)
            Clic(f, "btnNuovaCfg")
            ' Index 3, a negative offset and scale start and filter index 2 must all come back
            ' exactly on reread.
            Di(d, f.Inpt_type, f.cmbSensoreT120, f.cmbSensoreK120, f.Inpt_typeK121).SelectedIndex = 3
            Di(d, f.txtOffset, f.txtOffsetT120, f.txtOffsetK120, f.txtOffsetK121).Text = CStr(-1.5F)
            Di(d, f.txtInizioScala, f.txtInizioScalaT120, f.txtInizioScalaK120, f.txtInizioScalaK121).Text = CStr(-10.5F)
            Di(d, f.cmbFilter, f.cmbOutFilterT120, f.cmbUscitaFiltroK120, f.cmbFilterK121).SelectedIndex = 2
            Clic(f, "Btn_InviaCfg")
            Dim a = Path.GetTempFileName(), b = Path.GetTempFileName()
            ' Equal files before and after the reread mean every saved field came back from the
            ' device.
            Chiama(f, "salvaCfg", a)
            Clic(f, "btnNuovaCfg")
            Clic(f, "btnModCfg")
            ' Reading back lands on the model's first configuration page.
            Assert.Equal(Di(d, 10, 13, 16, 19), Campo(f, "stato"))
            Chiama(f, "salvaCfg", b)
            Assert.Equal(File.ReadAllText(a), File.ReadAllText(b))
            Assert.Single(msg.Testi)
            File.Delete(a)
            File.Delete(b)
        End Using
    End Sub

    'valori vivi e spie; manuale scrive 13 e 14-15; uscendo dalla pagina timer fermo e 13 = 0
    <Theory, InlineData(0), InlineData(1), InlineData(2), InlineData(3)>
    Sub PaginaTest(d As Integer)
        Using dev As New Dispositivo(vivi)
            Dim f = Forma(d)
            ' Shown so the buttons are visible; PerformClick raises Click only on a control that
            ' can be selected.
            f.Show()
            Clic(f, "btnNuovaCfg")
            Clic(f, "btnTestCfg")
            Assert.Equal(Di(d, 12, 15, 18, 21), Campo(f, "stato"))
            Assert.Equal("Pt100", Di(d, f.lblTestSensore, f.lblSensoreTT120, f.lblSensoreTK120, f.lblTestSensoreK121).Text)
            Dim t As Timer = Di(d, f.Timer2, f.Timer3, f.Timer4, f.Timer5)
            Chiama(f, "TimerTest_Tick", t, EventArgs.Empty)
            Dim mA As TextBox = Di(d, f.txtOutmA, f.txtUscitamATT120, f.txtUscitamATK120, f.txtOutmAK121)
            Assert.Equal({25.5F.ToString("0.00"), 12.0F.ToString("0.00"), 150.0F.ToString("0.0")},
                         {Di(d, f.txtValMis, f.txtMisuraTT120, f.txtMisuraTK120, f.txtValMisK121).Text, mA.Text, Di(d, f.txtOutPerc, f.txtUscitaPercTT120, f.txtUscitaPercTK120, f.txtOutPercK121).Text})
            Assert.Equal(100, Di(d, f.pBarTest, f.pBarT120, f.pBarK120, f.pBarTestK121).Value)
            ' Only T121 and K121 show a cold-junction value, so the Nothing entries are never
            ' picked.
            If d = 0 Or d = 3 Then Assert.Equal(21.25F.ToString("0.00"), Di(d, f.txtCJC, Nothing, Nothing, f.txtCJCK121).Text)
            ' Status 0x8009 has bit 3 set and bit 8 clear.
            Assert.Equal({Drawing.Color.Lime, Drawing.Color.DimGray}, {Di(d, f.pnlFlag3, f.pnlFlag3T120, f.pnlFlag3TK120, f.pnlFlag3K121).BackColor, Di(d, f.pnlFlag8, f.pnlFlag8T120, f.pnlFlag8TK120, f.pnlFlag8K121).BackColor})
            mA.Text = CStr(8.5F)
            Di(d, f.btnAutMan, f.btnAutManTT120, f.btnAutManTK120, f.btnAutManK121).PerformClick()
            Dim r = dev.Dump()
            Assert.Equal({1, &H4108, 0}, {r(13), r(14), r(15)})
            Assert.Equal(Testo("uscitaManuale"), Di(d, f.lblTestAutMan, f.lblAutManTT120, f.lblAutManTK120, f.lblTestAutManK121).Text)
            Clic(f, "btnHome")
            Assert.False(t.Enabled)
            Assert.Equal(0, dev.Dump()(13))
            f.Close()
        End Using
    End Sub

    <Fact>
    Sub Report()
        Using dev As New Dispositivo(vivi)
            Dim f = Forma(0)
            Clic(f, "btnNuovaCfg")
            f.txtOffset.Text = CStr(1.75F)
            Clic(f, "btnTestCfg")
            Chiama(f, "TimerTest_Tick", f.Timer2, EventArgs.Empty)
            ' False gives the settings only; True appends the live readings to the same text,
            ' hence StartsWith.
            Dim r1 = CStr(Chiama(f, "testoReport", False)), r2 = CStr(Chiama(f, "testoReport", True))
            Assert.Contains(f.lblOffset.Text & ": " & f.txtOffset.Text & " °C", r1)
            Assert.StartsWith(r1, r2)
            ' Measure, percentage and the lit flag 3 appear only in the live version.
            For Each s In {": " & f.txtValMis.Text & " °C", ": " & f.txtOutPerc.Text, "3 ON"}
                Assert.DoesNotContain(s, r1)
                Assert.Contains(s, r2)
            Next
        End Using
    End Sub

    'rilettura: decodificaCfg e' l'inverso di getDatiXmodbus* (ogni campo a un valore non nullo)
    <Theory, InlineData(0), InlineData(1), InlineData(2), InlineData(3)>
    Sub DecodificaCodifica(d As Integer)
        Dim f = Forma(d)
        Clic(f, "btnNuovaCfg")
        Dim tabs = CType(Campo(f, "tabs"), TabPage())
        Dim k = 0, ing = Di(d, 10, 13, 16, 19)
        For Each c As Control In tabs(ing).Controls.Cast(Of Control).Concat(tabs(ing + 1).Controls.Cast(Of Control))
            k += 1
            ' 1 + k Mod (Count − 1) stays within 1..Count − 1 and is never 0; with 4 items and k =
            ' 5 it gives 1 + 5 Mod 3 = 3.
            If TypeOf c Is ComboBox Then CType(c, ComboBox).SelectedIndex = 1 + k Mod (CType(c, ComboBox).Items.Count - 1)
            If TypeOf c Is TextBox Then c.Text = CStr(k + 0.5F)
        Next
        Dim nome = Di(d, "getDatiXmodbus", "getDatiXmodbusT120", "getDatiXmodbusK120", "getDatiXmodbusK121")
        ' Upper bounds 7, 5, 5 and 6 give 8, 6, 6 and 7 words per model.
        Dim dati(Di(d, 7, 5, 5, 6)) As Integer, dopo(dati.Length - 1) As Integer
        ' Encode, reset, decode, encode again: equal arrays show that decodificaCfg inverts the
        ' encoder for every field set above.
        Chiama(f, nome, dati, "")
        Clic(f, "btnNuovaCfg")
        Chiama(f, "decodificaCfg", dati)
        Chiama(f, nome, dopo, "")
        Assert.Equal(dati, dopo)
    End Sub

    'bit n della parola di stato -> pnlFlag n, bit 0 -> pnlFlagInterno; T120 e K120 fino al bit 12
    <Theory, InlineData(0, ""), InlineData(1, "T120"), InlineData(2, "TK120"), InlineData(3, "K121")>
    Sub Spie(d As Integer, s As String)
        Dim f = Forma(d)
        Dim prima As Control = Nothing
        ' Bits 14 and 15 are tried only for T121 and K121 (d Mod 3 = 0).
        For Each b In {0, 3, 8, 9, 10, 11, 12, 14, 15}.Where(Function(x) x < 13 Or d Mod 3 = 0)
            Chiama(f, "accendiSpie", 1 << b)
            ' WithEvents controls are exposed as properties, hence GetProperty; IgnoreCase lets
            ' the built name match despite letter case.
            Dim p = CType(f.GetType().GetProperty(If(b = 0, "pnlFlagInterno", "pnlFlag" & b) & s, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase).GetValue(f), Control)
            Assert.Equal(Drawing.Color.Lime, p.BackColor)
            ' The previous bit is now clear, so its lamp must return to dim gray.
            If prima IsNot Nothing Then Assert.Equal(Drawing.Color.DimGray, prima.BackColor)
            prima = p
        Next
    End Sub
End Class
