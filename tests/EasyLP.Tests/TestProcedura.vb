'La procedura (configurazione, file, invio, scala, offset, navigazione) attraverso FormProceduraGuidata e lo stand-in del dispositivo, poi le regole
Public Class TestProcedura
    Implements IDisposable
    ''' <summary>
    ''' msg is created in Nuova, so tests that never call it leave it Nothing; Dispose therefore
    ''' uses ?. before disposing it.
    ''' </summary>
    Dim msg As Messaggi
    ''' <summary>
    ''' Each test instance gets its own uniquely named temporary folder, which is deleted
    ''' recursively with everything saved into it.
    ''' </summary>
    ReadOnly dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "easylp-" & Guid.NewGuid().ToString("N"))).FullName

    Function Nuova(d As Integer) As EasyLP.FormProceduraGuidata
        msg = New Messaggi
        Dim f = Forma(d)
        Clic(f, "btnNuovaCfg")
        Return f
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        msg?.Dispose()
        Directory.Delete(dir, True)
    End Sub

    <Theory, InlineData(0), InlineData(1), InlineData(2), InlineData(3)>
    Sub NuovaSalvaCarica(d As Integer)
        Dim f = Nuova(d)
        ' A new configuration starts in a different state for each of the four device types.
        ' Loading a file moves the form to state 9, whichever device was chosen.
        Assert.Equal(Di(d, 10, 13, 16, 19), Campo(f, "stato"))
        Dim sensore As ComboBox = Di(d, f.Inpt_type, f.cmbSensoreT120, f.cmbSensoreK120, f.Inpt_typeK121)
        Dim offset As TextBox = Di(d, f.txtOffset, f.txtOffsetT120, f.txtOffsetK120, f.txtOffsetK121)
        sensore.SelectedIndex = 3
        offset.Text = CStr(1.5F)
        Di(d, f.cmbFilter, f.cmbOutFilterT120, f.cmbUscitaFiltroK120, f.cmbFilterK121).SelectedIndex = 2
        Dim a = Path.Combine(dir, "a.ini"), b = Path.Combine(dir, "b.ini")
        Chiama(f, "salvaCfg", a)
        Clic(f, "btnNuovaCfg")
        Chiama(f, "caricaCfg", a)
        Assert.Equal(9, Campo(f, "stato"))
        Assert.Equal(3, sensore.SelectedIndex)
        Assert.Equal(CStr(1.5F), offset.Text)
        Chiama(f, "salvaCfg", b)
        ' Saving, resetting, loading and saving again must give identical files, so no field is
        ' lost or changed on the round trip. CStr(1.5F) follows the current culture, just as the
        ' form does.
        Assert.Equal(File.ReadAllText(a), File.ReadAllText(b))
        Assert.Empty(msg.Testi)
    End Sub

    <Fact>
    Sub FileNonConfigurazione()
        Dim f = Nuova(0)
        Dim a = Path.Combine(dir, "x.ini")
        ' The file is valid INI but lacks the expected section, so loading reports ErroreIni.
        File.WriteAllText(a, "[ALTRO]" & vbLf & "A=1" & vbLf)
        Chiama(f, "caricaCfg", a)
        Assert.Equal({Testo("ErroreIni")}, msg.Testi)
    End Sub

    <Theory, InlineData(0, "sendOk"), InlineData(1, "sendOkT120"), InlineData(2, "sendOkK120"), InlineData(3, "sendOkK121")>
    Sub Invia(d As Integer, ok As String)
        Using dev As New Dispositivo()
            Dim f = Nuova(d)
            Di(d, f.txtOffset, f.txtOffsetT120, f.txtOffsetK120, f.txtOffsetK121).Text = CStr(1.5F)
            f.txtTAG.Text = "TT-1"
            Clic(f, "Btn_InviaCfg")
            Assert.Equal({Testo(ok)}, msg.Testi)
            Dim r = dev.Dump()
            ' 0x8000 in register 0x1B is written only after a successful send;
            ' InviaSenzaDispositivo checks that it is absent on failure.
            Assert.Equal(&H8000, r(&H1B))
            If d = 0 Or d = 3 Then
                ' The offset of 1.5 is sent scaled by 100, giving 150 in register 262.
                Assert.Equal({&H42C8, 0, 150}, {r(260), r(261), r(262)})
                Assert.Equal({0, 0, &H9C4, &H9C4, &H2710, 5}, {r(272), r(273), r(274), r(275), r(281), r(282)})
                ' The tag is sent two ASCII characters per register, high byte first: "TT" gives
                ' 0x5454 and "-1" gives 0x2D31. Spaces (0x2020) pad it up to register 55.
                Assert.Equal({&H5454, &H2D31, &H2020, &H2020}, {r(48), r(49), r(50), r(55)})
                Assert.Equal(&HAAAA, r(64))
                ' Register 263 is written only for device 0, with 3400; device 3 leaves it out.
                Assert.Equal(d = 0, r.ContainsKey(263) AndAlso r(263) = 3400)
            Else
                Assert.Equal({0, 1000, &H3FC0, 0}, {r(&H27), r(&H28), r(&H29), r(&H2A)})
                Assert.Equal(&HCCCC, r(64))
            End If
        End Using
    End Sub

    'senza dispositivo, o con un T121 che rifiuta il registro 263: errore, e nessun riavvio
    <Theory, InlineData(False), InlineData(True)>
    Sub InviaSenzaDispositivo(senza263 As Boolean)
        ' Using accepts Nothing, so the case with no device at all needs no separate branch.
        ' "263=-" makes the device refuse register 263.
        Using dev = If(senza263, New Dispositivo("263=-"), Nothing)
            Dim f = Nuova(0)
            Clic(f, "Btn_InviaCfg")
            Assert.Equal({Testo("sendErr")}, msg.Testi)
            If senza263 Then Assert.False(dev.Dump().ContainsKey(&H1B))
        End Using
    End Sub

    <Fact>
    Sub Scala()
        Dim f = Nuova(0)
        Dim n = 0
        ' The dialog action runs twice. On the first pass, calcEnable is turned off while
        ' numOutMin is set to 19, and that pass must end in errScala. On the second pass, 10 and
        ' 50 are accepted and copied into the main form.
        msg.Azione = Sub(w)
                         Dim s = CType(w, EasyLP.frmScala)
                         n += 1
                         If n = 1 Then
                             s.calcEnable = False
                             s.numOutMin.Value = 19
                             s.calcEnable = True
                         Else
                             s.numInizioScala.Value = 10
                             s.numFondoScala.Value = 50
                         End If
                         s.btnOutScale.PerformClick()
                     End Sub
        Clic(f, "btnOutScale")
        Assert.Equal({Testo("errScala")}, msg.Testi)
        Assert.Equal({"10", "50"}, {f.txtInizioScala.Text, f.txtFondoScala.Text})
    End Sub

    <Fact>
    Sub OffsetRTD()
        ' Registers 18, 41 and 42 are preset. The action confirms only if the dialog has computed
        ' 1.5 from them; otherwise txtOffset keeps its old value and the check fails.
        Using dev As New Dispositivo("18=0x3FC0", "41=0x4000", "42=7")
            Dim f = Nuova(0)
            msg.Azione = Sub(w)
                             Dim o = CType(w, EasyLP.frmOffset)
                             If o.numOffset.Value = 1.5D Then o.btnOutScale.PerformClick()
                         End Sub
            Clic(f, "btnCorrezione")
            Assert.Equal(CStr(1.5F), f.txtOffset.Text)
            ' After the offset is applied, registers 41 and 42 must both be back at zero.
            Assert.Equal({0, 0}, {dev.Dump()(41), dev.Dump()(42)})
            Assert.Equal({Testo("ccRTD")}, msg.Testi)
        End Using
    End Sub

    'senza dispositivo, o con uno che non risponde alla lettura di 18: la porta resta chiusa
    <Theory, InlineData(False), InlineData(True)>
    Sub OffsetRTDSenzaRisposta(senza18 As Boolean)
        Using dev = If(senza18, New Dispositivo("18=-"), Nothing)
            Dim f = Nuova(0)
            Dim o As EasyLP.frmOffset = Nothing
            ' The dialog is captured without being confirmed, so its serial field can be inspected
            ' after the failed read of register 18.
            msg.Azione = Sub(w) o = CType(w, EasyLP.frmOffset)
            Clic(f, "btnCorrezione")
            Assert.Equal({Testo("ccRTD"), Testo("errReadRtd")}, msg.Testi)
            Assert.Equal("0", f.txtOffset.Text)
            If senza18 Then Assert.False(Campo(o, "mSer").Serial_isOpen())
        End Using
    End Sub

    <Fact>
    Sub OffsetManuale()
        Dim f = Nuova(1)
        ' With this T120 sensor, the offset is typed in by hand: no ccRTD notice and no device
        ' read.
        f.cmbSensoreT120.SelectedIndex = 4
        msg.Azione = Sub(w)
                         CType(w, EasyLP.frmOffset).numOffset.Value = 2.5D
                         CType(w, EasyLP.frmOffset).btnOutScale.PerformClick()
                     End Sub
        Clic(f, "btnCorrezione")
        Assert.Equal(CStr(2.5F), f.txtOffsetT120.Text)
        Assert.Empty(msg.Testi)
    End Sub

    <Fact>
    Sub Navigazione()
        Dim f = Nuova(2)
        Dim pagine As New List(Of Integer)
        ' A press of Indietro on the first page leaves the state at 16. From there, Avanti goes
        ' 16→17→9 and stays at 9, the last page; Indietro from 9 returns to 17.
        Clic(f, "btnIndietro")
        For i = 1 To 4
            Clic(f, "btnAvanti")
            pagine.Add(CInt(Campo(f, "stato")))
        Next
        Clic(f, "btnIndietro")
        pagine.Add(CInt(Campo(f, "stato")))
        Assert.Equal({16, 17, 9, 9, 17}, pagine)
    End Sub

    'salvati: T121 "3 fili" -> 0, altrimenti 1 (ricaricato come "4 fili"); K121 l'indice
    <Theory, InlineData(0, 0, "1", 2), InlineData(0, 1, "0", 1), InlineData(3, 1, "1", 1)>
    Sub Fili(d As Integer, indice As Integer, salvato As String, ricaricato As Integer)
        Dim f = Nuova(d)
        ' Only devices 0 and 3 have a wire-count combo.
        Dim c As ComboBox = Di(d, f.cmbNfili, Nothing, Nothing, f.cmbNfiliK121)
        c.SelectedIndex = indice
        Dim a = Path.Combine(dir, "a.ini")
        Chiama(f, "salvaCfg", a)
        Assert.Equal(salvato, EasySetup.clsINI.INI_LEGGI(a, "GENERAL", "NFILI", ""))
        Chiama(f, "caricaCfg", a)
        Assert.Equal(ricaricato, c.SelectedIndex)
    End Sub

    'mA in guasto letto dal file solo col firmware nuovo, altrimenti 3400
    <Theory, InlineData(1, 3000, True), InlineData(0, 3400, False)>
    Sub FirmwareMaInGuasto(fw As Integer, atteso As Integer, abilitato As Boolean)
        Dim f = Nuova(0)
        ' Firmware index 1 loads the saved mA value and enables the field. Index 0 forces 3400 and
        ' disables it.
        f.ComboBoxVersioneFW.SelectedIndex = fw
        f.mAOut_on_fail.Value = 3000
        Dim a = Path.Combine(dir, "a.ini")
        Chiama(f, "salvaCfg", a)
        Clic(f, "btnNuovaCfg")
        Chiama(f, "caricaCfg", a)
        Assert.Equal(atteso, f.mAOut_on_fail.Value)
        Assert.Equal(abilitato, f.mAOut_on_fail.Enabled)
    End Sub

    <Fact>
    Sub ParoleT121()
        Dim f = Nuova(0)
        f.Inpt_type.SelectedIndex = 5
        f.cmbTempUnit.SelectedIndex = 1
        f.cmbNfili.SelectedIndex = 2
        f.cmbCJC.SelectedIndex = 2
        f.cmbTestJ3open.SelectedIndex = 1
        f.cmbOutInv.SelectedIndex = 1
        f.cmbOutOver.SelectedIndex = 1
        f.cmbOutFault.SelectedIndex = 2
        f.cmbFilter.SelectedIndex = 3
        f.txtOffset.Text = CStr(-1.5F)
        ' The array is passed as the argument list, so the path argument can be read back from
        ' a(1) after the call.
        Dim dati(7) As Integer, a As Object() = {dati, ""}
        Assert.True(CBool(Chiama(f, "getDatiXmodbus", a)))
        ' The first two words are sums of bit fields. The offset −1.5 is scaled by 100 to −150 and
        ' stored as a 16-bit two's complement: 65536−150 = 0xFF6A.
        Assert.Equal({17 + 256 + 1024 + 4096 + 8192, 1 + 4 + 32 + 768, 0, 0, &H42C8, 0, &HFF6A, 3400}, dati)
        Assert.Equal("LinT121.txt", Path.GetFileName(CStr(a(1))))
        f.txtFondoScala.Text = "x"
        ' A full-scale value that is not a number makes the conversion fail and return False.
        Assert.False(CBool(Chiama(f, "getDatiXmodbus", a)))
    End Sub

    <Fact>
    Sub ParoleT120()
        Dim f = Nuova(1)
        f.cmbSensoreT120.SelectedIndex = 5
        f.cmbUnitaMisuraT120.SelectedIndex = 1
        f.cmbNfiliT120.SelectedIndex = 0
        f.cmbFiltroHzT120.SelectedIndex = 1
        f.cmbOutModeT120.SelectedIndex = 1
        f.cmbOutFaultT120.SelectedIndex = 2
        f.cmbOutFilterT120.SelectedIndex = 3
        f.txtInizioScalaT120.Text = CStr(-10.5F)
        Dim dati(5) As Integer
        Assert.True(CBool(Chiama(f, "getDatiXmodbusT120", dati, "")))
        ' For T120, the scale start −10.5 is scaled by 10 to −105 and stored as 65536−105 =
        ' 0xFF97.
        Assert.Equal({5 + 256 + 1024 + 2048, 1 + 32 + 768, &HFF97, 1000, 0, 0}, dati)
    End Sub

    'l'esempio del commento di downloadFile: 12 righe, blocchi a 272 e 282, chiusura a 292
    <Fact>
    Sub DownloadFileBlocchi()
        Using dev As New Dispositivo()
            Dim f = Forma(0)
            Dim righe As New List(Of String) From {"X,Y"}
            For i = 1 To 10
                righe.Add(String.Format("{0:X4}h,{1:X4}h", i, i * 16))
            Next
            righe.Add("000Ah")
            Dim fn = Path.Combine(dir, "lin.txt")
            File.WriteAllLines(fn, righe)
            ' The port has to be opened before downloadFile, and it is closed through mCom before
            ' the registers are dumped.
            Assert.True(CBool(Chiama(f, "apriPorta")))
            Assert.True(CBool(Chiama(f, "downloadFile", fn, f.pBar1)))
            Campo(f, "mCom").Serial_Close()
            Dim r = dev.Dump()
            For i = 1 To 10
                ' Point i lands at 270+2i and 271+2i, so the ten points fill 272–291. The count 10
                ' goes to 292 and nothing is written past it.
                Assert.Equal({i, i * 16}, {r(270 + 2 * i), r(271 + 2 * i)})
            Next
            Assert.Equal(10, r(292))
            Assert.False(r.ContainsKey(293))
        End Using
    End Sub

    <Fact>
    Sub LimitiScala()
        Dim s As New EasyLP.frmScala("°C", -500, 900, 1, -200, 850)
        Assert.Equal({-200D, 850D}, {s.numInizioScala.Value, s.numFondoScala.Value})
        'limiti Single non esatti in binario: i valori fuori restano entro i limiti Decimal
        Dim d As New EasyLP.frmScala("°C", -5, 5, 1, -0.1F, 0.1F)
        ' Single limits such as 0.1F are not exact in binary, yet the values shown still equal the
        ' Decimal limits −0.1 and 0.1.
        Assert.Equal({-0.1D, 0.1D}, {d.numInizioScala.Value, d.numFondoScala.Value})
        s.numInizioScala.Value = 0
        s.numFondoScala.Value = 100
        s.numOutMin.Value = 8
        ' With a 0..100 scale over 8..20, each unit is worth 100/12. Extending 4 units below 8
        ' gives 0 − 4×100/12 = −33.33.
        Assert.Equal({-33.33, 100}, {Math.Round(s.x4, 2), s.x20})
    End Sub

    <Fact>
    Sub PuntiOrdineSelezione()
        Dim p As New List(Of EasyLP.ucPunto) From {New EasyLP.ucPunto(5, 1, 1, 1, 2), New EasyLP.ucPunto(1, 9, 1, 1, 1), New EasyLP.ucPunto(3, 0, 2, 2, 4)}
        p.Sort()
        Assert.Equal({1.0F, 3.0F, 5.0F}, p.Select(Function(q) q.x))
        Assert.False(p(1).get_selectPunto())
        p(1).selectPunto(True)
        Assert.True(p(1).get_selectPunto())
        p(1).selectPunto(False)
        ' Deselecting a point restores LightSalmon as the label background.
        Assert.Equal(Drawing.Color.LightSalmon, p(1).lblX.BackColor)
        ' The last constructor argument is used as an index, so 5 falls outside the accepted range
        ' and throws, while 1, 2 and 4 work.
        Assert.Throws(Of IndexOutOfRangeException)(Function() New EasyLP.ucPunto(0, 0, 1, 1, 5))
    End Sub
End Class
