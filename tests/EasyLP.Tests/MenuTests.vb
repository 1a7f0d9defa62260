'Linearizzazione, lingua, guida, informazioni, aggiornamenti ed esci, poi le regole
Public Class MenuTests
    Implements IDisposable
    ReadOnly msg As New Messaggi
    ''' <summary>
    ''' The tests write LANGUAGE and UPDATE_URL into the user's real settings file, so the
    ''' constructor and Dispose keep a backup of it and restore it afterwards.
    ''' </summary>
    ReadOnly ini As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Contoso", "EasyLP", "EasyLP.ini")
    ''' <summary>
    ''' The linearization file lives beside the assembly that holds ucPunto, and the Linearizzazione
    ''' test overwrites it.
    ''' </summary>
    ReadOnly lin As String = Path.Combine(Path.GetDirectoryName(GetType(EasyLP.ucPunto).Assembly.Location), "LinT121.txt")
    ReadOnly versione As Version = GetType(EasyLP.ucPunto).Assembly.GetName().Version

    'EasyLP.ini dell'utente e LinT121.txt tornano come erano
    Sub New()
        ' The folder is created first so that later writes to the settings file do not fail when
        ' it has never existed. Any earlier .bak is overwritten with the current contents.
        Directory.CreateDirectory(Path.GetDirectoryName(ini))
        For Each f In {ini, lin}
            If File.Exists(f) Then File.Copy(f, f & ".bak", True)
        Next
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        msg.Dispose()
        ' Each file is deleted before its backup is moved back, because File.Move fails when the
        ' destination exists. If there was no original, the file the test created is simply
        ' removed.
        For Each f In {ini, lin}
            File.Delete(f)
            If File.Exists(f & ".bak") Then File.Move(f & ".bak", f)
        Next
    End Sub

    Sub Scrivi(chiave As String, valore As String)
        EasySetup.clsINI.INI_SCRIVI(ini, "GENERAL", chiave, valore)
    End Sub

    <Fact>
    Sub Linearizzazione()
        Using dev As New Dispositivo()
            Dim f = Forma(0)
            Clic(f, "btnNuovaCfg")
            ' The action receives the linearization dialog opened by btnLin_Click. It adds the
            ' points (12000,1200) and (3000,300), then selects and removes the fourth point in the
            ' panel, then confirms.
            msg.Azione = Sub(w)
                             Dim l = CType(w, EasyLP.frmLinearizzazione)
                             For Each x In {12000, 3000}
                                 l.numX.Value = x
                                 l.numY.Value = x \ 10
                                 l.btnAggiungi.PerformClick()
                             Next
                             Dim p = l.flpPunti.Controls(3)
                             Chiama(p, "ucPunto_MouseClick", p, Nothing)
                             l.btnRimuovi.PerformClick()
                             l.btnOK.PerformClick()
                         End Sub
            Chiama(f, "btnLin_Click", f.btnLinT121, EventArgs.Empty)
            ' Six points fill ten rows. The last point, 2EE0h,04B0h (12000,1200), is repeated five
            ' times, and the closing 0006h counts the points.
            Dim attese = {"X,Y", "0000h,0000h", "09C4h,09C4h", "0BB8h,012Ch", "1D4Ch,1D4Ch", "2710h,2710h"}
            Assert.Equal(attese.Concat(Enumerable.Repeat("2EE0h,04B0h", 5)).Concat({"0006h"}), File.ReadAllLines(lin))
            Clic(f, "Btn_InviaCfg")
            Dim r = dev.Dump()
            ' Points are sent as X,Y register pairs from 272 onwards, so the second point sits at
            ' 274 and the sixth at 282. The padding runs up to the pair at 290/291, and 292 holds
            ' the point count.
            Assert.Equal({2500, 3000, 300, 7500, 12000, 1200, 6}, {r(274), r(276), r(277), r(278), r(290), r(291), r(292)})
            Assert.Equal({Testo("sendOk")}, msg.Testi)
        End Using
    End Sub

    <Fact>
    Sub Lingua()
        Scrivi("LANGUAGE", "it")
        Dim f As New EasyLP.FormProceduraGuidata
        Dim prima = {f.btnNuovaCfg.Text, f.cmbOutFault.Items(0), Testo("sendOk")}
        ' A non-zero selection is set so the test can check that the language switch rebuilds the
        ' combo items without losing the selected index.
        f.cmbOutFault.SelectedIndex = 1
        Clic(f, "LinguaToolStripMenuItem")
        Assert.Equal("en", EasySetup.clsINI.INI_LEGGI(ini, "GENERAL", "LANGUAGE", ""))
        Dim dopo = {f.btnNuovaCfg.Text, f.cmbOutFault.Items(0), Testo("sendOk")}
        For i = 0 To 2
            Assert.NotEqual(prima(i), dopo(i))
        Next
        Assert.Equal(1, f.cmbOutFault.SelectedIndex)
        ' A fresh form reads "en" from the settings file, so the switch is persisted as well as
        ' applied.
        Assert.Equal(dopo(0), New EasyLP.FormProceduraGuidata().btnNuovaCfg.Text)
    End Sub

    'senza xdg-open (il visualizzatore che Mono usa) Process.Start fallisce; con esso non si apre un browser
    <Fact>
    Sub GuidaSenzaVisualizzatore()
        ' The PATH is split on ':' as on Unix. When xdg-open is found the test returns early, so
        ' it only runs where Process.Start is expected to fail.
        If Environment.GetEnvironmentVariable("PATH").Split(":"c).Any(Function(d) File.Exists(Path.Combine(d, "xdg-open"))) Then Return
        Clic(Forma(1), "btnHelp")
        Assert.Equal({Testo("errHelp") & "HelpT120.html"}, msg.Testi)
    End Sub

    <Fact>
    Sub Informazioni()
        Clic(New EasyLP.FormProceduraGuidata, "InformazioniToolStripMenuItem")
        Assert.Equal({String.Format(Testo("msgInfo"), "EasyLP", versione)}, msg.Testi)
    End Sub

    <Fact>
    Sub Aggiornamento()
        ' A free port is found by binding port 0 and releasing it, then handed to python3's
        ' http.server, which serves version.txt from a throw-away folder.
        Dim d = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim porta = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim url = $"http://127.0.0.1:{porta}/version.txt"
        Scrivi("UPDATE_URL", url)
        Dim server = Process.Start(New ProcessStartInfo("python3", $"-u -m http.server --bind 127.0.0.1 {porta} --directory {d}") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' The server's first output line is awaited before the first click; -u keeps that line
        ' unbuffered.
        server.StandardOutput.ReadLine()
        Dim f As New EasyLP.FormProceduraGuidata
        ' A remote "99.0" must be reported as a new version, and the current version as up to
        ' date. After the server is stopped, the third click must report the error together with
        ' the URL.
        For Each v In {"99.0", versione.ToString()}
            File.WriteAllText(Path.Combine(d, "version.txt"), v & vbLf)
            Clic(f, "VerificaAggiornamentoToolStripMenuItem")
        Next
        server.Kill()
        server.WaitForExit()
        Directory.Delete(d, True)
        Clic(f, "VerificaAggiornamentoToolStripMenuItem")
        Assert.Equal({String.Format(Testo("nuovaVersione"), "99.0"), Testo("versioneAggiornata"), Testo("errAggiornamento") & url}, msg.Testi)
    End Sub

    <Fact>
    Sub Esci()
        Dim f As New EasyLP.FormProceduraGuidata
        f.Show()
        Clic(f, "EsciToolStripMenuItem")
        Assert.True(f.IsDisposed)
    End Sub

    'NNNNh conta i punti, non le righe ripetute del riempimento; il segmento letto e' il blocco
    <Fact>
    Sub RiempimentoBlocchi()
        Dim fn = Path.GetTempFileName()
        ' Seven points become 12 lines: a header, ten rows padded with the last point, and the
        ' count line. On reading back, points 1–5 fall in segment 1 and points 6–7 in segment 2.
        EasyLP.frmLinearizzazione.scriviPunti(fn, Enumerable.Range(1, 7).Select(Function(i) New EasyLP.ucPunto(i, 0, 0, 0, 1)).ToList())
        Assert.Equal(12, File.ReadAllLines(fn).Length)
        Dim p = EasyLP.frmLinearizzazione.leggiPunti(fn)
        File.Delete(fn)
        Assert.Equal({1.0F, 2, 3, 4, 5, 6, 7}, p.Select(Function(q) q.x))
        Assert.Equal({1, 1, 1, 1, 1, 2, 2}, p.Select(Function(q) q.seg))
    End Sub

    'una revisione in piu' e' nuova (spazi e a capo ignorati); "1.0" e' meno di 1.0.0.0
    <Fact>
    Sub ConfrontoVersioni()
        Dim piu = New Version(versione.Major, versione.Minor, versione.Build, versione.Revision + 1).ToString()
        Assert.Equal(String.Format(Testo("nuovaVersione"), piu), EasyLP.FormProceduraGuidata.esitoAggiornamento(" " & piu & vbCrLf))
        ' "Major.Minor" parses with Build and Revision undefined, and such a Version compares
        ' lower than the full current version.
        Assert.Equal(Testo("versioneAggiornata"), EasyLP.FormProceduraGuidata.esitoAggiornamento($"{versione.Major}.{versione.Minor}"))
    End Sub

    <Fact>
    Sub AggiornamentoSenzaIndirizzo()
        Scrivi("UPDATE_URL", "")
        Dim f As New EasyLP.FormProceduraGuidata
        Clic(f, "VerificaAggiornamentoToolStripMenuItem")
        ' With an empty UPDATE_URL no request is made, and the message names the settings file the
        ' form uses.
        Assert.Equal({Testo("errUpdateUrl") & f.inifile}, msg.Testi)
    End Sub

    'LANGUAGE diverso da "en": italiano
    <Fact>
    Sub LinguaAllAvvio()
        Scrivi("LANGUAGE", "fr")
        Dim f As New EasyLP.FormProceduraGuidata
        Assert.Equal("it", Threading.Thread.CurrentThread.CurrentUICulture.Name)
    End Sub
End Class
