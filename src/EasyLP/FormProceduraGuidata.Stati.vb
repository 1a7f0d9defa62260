Partial Public Class FormProceduraGuidata

    'sezione e chiavi dei file ini (configurazioni ed EasyLP.ini)
    Private Const sezGenerale As String = "GENERAL"
    Private Const keySensor As String = "SENSORE"
    Private Const keyUnitSensor As String = "UNITA"
    Private Const keyNfili As String = "NFILI"
    Private Const keyOffset As String = "OFFSET"
    Private Const keyInizioScala As String = "INIZIO_SCALA"
    Private Const keyFondoScala As String = "FONDO_SCALA"
    Private Const keyCJC As String = "CJC"
    Private Const keyInputFilter As String = "FILTRO_INGRESSO"
    Private Const keyOutInv As String = "USCITA_INV"
    Private Const keyOutOver As String = "USCITA_OVER"
    Private Const keyOutFault As String = "USCITA_FAULT"
    Private Const keyFilter As String = "FILTRO"
    Private Const keyJ3open As String = "J3_OPEN"
    Private Const keyNewFw As String = "NEW_FW"
    Private Const keymAOut_on_fail As String = "MA_OUT_ON_FAIL"
    Private Const keyLanguage As String = "LANGUAGE"

    ''' <summary>
    ''' Order matters: the working folder exists before the ini is read, and the UI culture is set
    ''' before InitializeComponent so the designer loads texts in the saved language; the port list
    ''' and lookup arrays come after the controls exist.
    ''' </summary>
    Public Sub New()
        ' CreateDirectory does nothing when the folder is already there.
        wkdir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "Contoso", "EasyLP")
        IO.Directory.CreateDirectory(wkdir)
        inifile = IO.Path.Combine(wkdir, "EasyLP.ini")
        sezMain = sezGenerale
        'lingua letta prima di creare i controlli
        cult = If(clsINI.INI_LEGGI(inifile, sezMain, keyLanguage, "it") = "en", "en", "it")
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(cult)
        InitializeComponent()
        mCom = New Controlli.clsSeriale
        mRtu = New Controlli.clsModbus
        ' Ports are listed once, here; with none, nothing is selected.
        cmbModbusCom.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
        If cmbModbusCom.Items.Count > 0 Then cmbModbusCom.SelectedIndex = 0
        'indice della lista -> codice sensore del dispositivo
        sensorsValue = {0, 1, 2, 3, 16, 17, 18, 19, 20, 21, 22, 23}
        ' Same codes in another order for the K121 list, e.g. position 8 is code 18; sensoreRTD
        ' relies on the first three entries being the codes below 16.
        sensorsValueK121 = {0, 2, 3, 16, 17, 20, 22, 23, 18, 19, 21}
        ' Nothing fills slot 0 so that tabs(n) is page n and stato equals the page number.
        tabs = {Nothing, TabPage1, TabPage2, TabPage3, TabPage4, TabPage5, TabPage6, TabPage7, TabPage8, TabPage9, TabPage10, TabPage11,
            TabPage12, TabPage13, TabPage14, TabPage15, TabPage16, TabPage17, TabPage18, TabPage19, TabPage20, TabPage21, TabPage22}
        mostraStato(1)
    End Sub

#Region "Stati"
    Private Sub mostraStato(ByVal n As Integer)
        ' btnAvanti and btnIndietro branch on stato, so it has to match the page shown.
        stato = n
        TabControl1.SelectedTab = tabs(n)
    End Sub

    Public Sub visualizzaMsg(ByVal s As String)
        ' The first argument selects the kind: 1 here for information, 0 in visualizzaMsgErrore;
        ' the form's location and size are passed along.
        Dim dlgM As New frmVisualizzaMessaggio(1, s, Me.Location, Me.Size)
        dlgM.ShowDialog()
    End Sub

    Public Sub visualizzaMsgErrore(ByVal s As String)
        Dim dlgM As New frmVisualizzaMessaggio(0, s, Me.Location, Me.Size)
        dlgM.ShowDialog()
    End Sub

    Private Function apriPorta() As Boolean
        Try
            ' Closing first lets the same instance reopen on a newly chosen port.
            If mCom.Serial_isOpen Then mCom.Serial_Close()
            ' Fixed line settings: 9600 baud, no parity, 8 data bits, one stop bit, no handshake.
            mCom.Serial_Open(CStr(cmbModbusCom.SelectedItem), 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 300, IO.Ports.Handshake.None)
            ' The Modbus object is bound to the open port, then addresses slave 1 with three
            ' retries.
            mRtu.Modbus_setSerial(mCom)
            mRtu.Address = 1
            mRtu.nRetry = 3
            mRtu.Timeout = 300
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'sceglie fra quattro valori quello del modello (ordine di device: T121, T120, K120, K121)
    Private Function perModello(Of T)(ParamArray v() As T) As T
        ' device indexes the arguments, so it must be 0 to 3, as btnModello_Click sets it; being a
        ' ParamArray, all four arguments are evaluated before the choice, so sensoreRTD reads all
        ' four sensor lists.
        Return v(device)
    End Function

    'pagina 9: tipo uscita (0 = 4-20 mA, 1 = 0-1 V, 2 = 0.25-1.25 V), dip (solo K120), TAG
    'un TAG vuoto (file) non cancella quello letto dal dispositivo
    Private Sub setStato9(ByVal outType As Integer, ByVal dip() As Integer, ByVal tag As String)
        ComboBox7.SelectedIndex = outType
        ' dip must hold at least two values even when the switches stay hidden.
        dip1.value = dip(0)
        dip2.value = dip(1)
        dip1.Visible = device = 2
        dip2.Visible = device = 2
        If tag <> "" Then txtTAG.Text = tag
        mostraStato(9)
    End Sub

    'daDispositivo (qui e in setStato19_file) e origine (setStato16): False/0 per file e nuova
    'configurazione, True/1 per valori letti dal dispositivo; la pagina si riempie allo stesso modo
    'nfili come salvato: 0 -> "3 fili", 1 -> "4 fili"
    Private Sub setStato10(ByVal sensore As Integer, ByVal unita As Integer, ByVal inizio As Single, ByVal fondo As Single, ByVal offset As Single, ByVal cjc As Integer, ByVal nfili As Integer, ByVal daDispositivo As Boolean)
        Inpt_type.SelectedIndex = Array.IndexOf(sensorsValue, sensore)
        cmbTempUnit.SelectedIndex = unita
        cmbCJC.SelectedIndex = cjc
        ' Stored 0 selects item 1 and anything else item 2; item 0 is never chosen here. nfiliIni
        ' reverses it, so a saved 1 goes to item 2 and back to 1.
        cmbNfili.SelectedIndex = If(nfili = 0, 1, 2)
        ' CStr formats with the current culture and CSng in scala256 parses with the same one, so
        ' the decimal separator round-trips; the language menu switches only the UI culture.
        txtInizioScala.Text = CStr(inizio)
        txtFondoScala.Text = CStr(fondo)
        txtOffset.Text = CStr(offset)
        mostraStato(10)
    End Sub

    Private Sub setStato11_new(ByVal j3open As Integer, ByVal inv As Integer, ByVal over As Integer, ByVal fault As Integer, ByVal mAfail As Integer, ByVal filtro As Integer)
        cmbTestJ3open.SelectedIndex = j3open
        cmbOutInv.SelectedIndex = inv
        cmbOutOver.SelectedIndex = over
        cmbOutFault.SelectedIndex = fault
        cmbFilter.SelectedIndex = filtro
        ' The firmware choice comes from the newfw field, not from a parameter; setting the index
        ' may raise ComboBoxVersioneFW_SelectedIndexChanged, which recomputes the same value.
        ComboBoxVersioneFW.SelectedIndex = newfw
        mAOut_on_fail.Enabled = newfw = 1
        ' Set even while the control is disabled, and getDatiXmodbus sends it as dati(7) either
        ' way.
        mAOut_on_fail.Value = mAfail
        mostraStato(11)
    End Sub

    Private Sub ComboBoxVersioneFW_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxVersioneFW.SelectedIndexChanged
        ' Only item 1 means new firmware; any other index, including -1, gives 0 and disables
        ' mAOut_on_fail.
        newfw = If(ComboBoxVersioneFW.SelectedIndex = 1, 1, 0)
        mAOut_on_fail.Enabled = newfw = 1
    End Sub

    Private Sub setStato13(ByVal sensore As Integer, ByVal unita As Integer, ByVal inizio As Single, ByVal fondo As Single, ByVal offset As Single, ByVal filtroIn As Integer, ByVal nfili As Integer)
        ' T120 takes the stored sensor as a list index, the same number dati25 sends, with no code
        ' table.
        cmbSensoreT120.SelectedIndex = sensore
        cmbUnitaMisuraT120.SelectedIndex = unita
        cmbFiltroHzT120.SelectedIndex = filtroIn
        cmbNfiliT120.SelectedIndex = If(nfili = 0, 1, 2)
        txtInizioScalaT120.Text = CStr(inizio)
        txtFineScalaT120.Text = CStr(fondo)
        txtOffsetT120.Text = CStr(offset)
        mostraStato(13)
    End Sub

    Private Sub setStato14(ByVal modo As Integer, ByVal over As Integer, ByVal fault As Integer, ByVal filtro As Integer)
        cmbOutModeT120.SelectedIndex = modo
        cmbOutOverT120.SelectedIndex = over
        cmbOutFaultT120.SelectedIndex = fault
        cmbOutFilterT120.SelectedIndex = filtro
        mostraStato(14)
    End Sub

    Private Sub setStato16(ByVal sensore As Integer, ByVal unita As Integer, ByVal inizio As Single, ByVal fondo As Single, ByVal offset As Single, ByVal filtroIn As Integer, ByVal nfili As Integer, ByVal origine As Integer)
        cmbSensoreK120.SelectedIndex = sensore
        cmbUnitaMisuraK120.SelectedIndex = unita
        cmbFiltroHzK120.SelectedIndex = filtroIn
        cmbNfiliK120.SelectedIndex = If(nfili = 0, 1, 2)
        txtInizioScalaK120.Text = CStr(inizio)
        txtFineScalaK120.Text = CStr(fondo)
        txtOffsetK120.Text = CStr(offset)
        mostraStato(16)
    End Sub

    Private Sub setStato17(ByVal modo As Integer, ByVal over As Integer, ByVal fault As Integer, ByVal filtro As Integer)
        cmbUscitaModoK120.SelectedIndex = modo
        cmbUscitaOverK120.SelectedIndex = over
        cmbUscitaFaultK120.SelectedIndex = fault
        cmbUscitaFiltroK120.SelectedIndex = filtro
        mostraStato(17)
    End Sub

    'K121: nfili salvato come indice ("3 fili", "2 o 4 fili")
    Private Sub setStato19_file(ByVal sensore As Integer, ByVal unita As Integer, ByVal inizio As Single, ByVal fondo As Single, ByVal offset As Single, ByVal cjc As Integer, ByVal nfili As Integer, ByVal daDispositivo As Boolean)
        Inpt_typeK121.SelectedIndex = Array.IndexOf(sensorsValueK121, sensore)
        cmbTempUnitK121.SelectedIndex = unita
        cmbCJCK121.SelectedIndex = cjc
        ' Unlike setStato10, the stored number is the item itself, and getDatiXmodbusK121 sends
        ' that index unchanged at bit 10.
        cmbNfiliK121.SelectedIndex = nfili
        txtInizioScalaK121.Text = CStr(inizio)
        txtFondoScalaK121.Text = CStr(fondo)
        txtOffsetK121.Text = CStr(offset)
        mostraStato(19)
    End Sub

    'sensore (indice della lista) non cambia nulla della pagina uscita
    Private Sub setStato20(ByVal sensore As Integer, ByVal j3open As Integer, ByVal inv As Integer, ByVal over As Integer, ByVal fault As Integer, ByVal filtro As Integer)
        cmbTestJ3openK121.SelectedIndex = j3open
        cmbOutInvK121.SelectedIndex = inv
        cmbOutOverK121.SelectedIndex = over
        cmbOutFaultK121.SelectedIndex = fault
        cmbFilterK121.SelectedIndex = filtro
        mostraStato(20)
    End Sub
#End Region

#Region "Dati Modbus"
    'fili come nel file ini: "3 fili" -> 0, altrimenti 1
    Private Function nfiliIni(ByVal c As ComboBox) As Integer
        ' Inverse of setStato10's mapping: item 1 gives 0, any other index, -1 included, gives 1.
        Return If(c.SelectedIndex = 1, 0, 1)
    End Function

    Private Function fileLin(ByVal nome As String) As String
        ' Files sit in the folder of the loaded assembly, not in the working folder under
        ' Documents.
        Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(FormProceduraGuidata).Assembly.Location), nome)
    End Function

    'registri 258-262: inizio e fondo scala (float), offset x100 (16 bit con segno)
    Private Sub scala256(ByVal dati() As Integer, ByVal inizio As TextBox, ByVal fondo As TextBox, ByVal offset As TextBox)
        ' A non-numeric box makes CSng throw, and the caller then returns False.
        frmOffset.setFloat(dati, 2, CSng(inizio.Text))
        frmOffset.setFloat(dati, 4, CSng(fondo.Text))
        ' Scaled by 100, rounded by CInt to the nearest even on ties, masked to 16 bits as two's
        ' complement: -1.5 gives -150, then 65386; 0.125 gives 12.5, then 12.
        dati(6) = CInt(CSng(offset.Text) * 100) And &HFFFF
    End Sub

    'registri 256-263
    Private Function getDatiXmodbus(ByRef dati() As Integer, ByRef fn As String) As Boolean
        Try
            fn = fileLin("LinT121.txt")
            ' Fields are shifted, then joined with Or (<< binds tighter): sensor code from bit 0,
            ' unit from bit 8, wires at bit 10, CJC from bit 11, J3 test from bit 13. Code 16,
            ' unit 1, wires item 1 (0), CJC 0, J3 1 give 16 + 256 + 8192 = 8464. An empty sensor
            ' list makes sensorsValue(-1) throw, so False is returned.
            dati(0) = sensorsValue(Inpt_type.SelectedIndex) Or cmbTempUnit.SelectedIndex << 8 Or nfiliIni(cmbNfili) << 10 Or cmbCJC.SelectedIndex << 11 Or cmbTestJ3open.SelectedIndex << 13
            ' Output word: inversion from bit 0, over-range from bit 2, fault from bit 4, filter
            ' from bit 8.
            dati(1) = cmbOutInv.SelectedIndex Or cmbOutOver.SelectedIndex << 2 Or cmbOutFault.SelectedIndex << 4 Or cmbFilter.SelectedIndex << 8
            scala256(dati, txtInizioScala, txtFondoScala, txtOffset)
            ' Eighth value, register 263, only for T121, so dati needs at least eight slots here.
            dati(7) = CInt(mAOut_on_fail.Value)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'registri 256-262
    Private Function getDatiXmodbusK121(ByRef dati() As Integer, ByRef fn As String) As Boolean
        Try
            fn = fileLin("LinK121.txt")
            dati(0) = sensorsValueK121(Inpt_typeK121.SelectedIndex) Or cmbTempUnitK121.SelectedIndex << 8 Or cmbNfiliK121.SelectedIndex << 10 Or cmbCJCK121.SelectedIndex << 11 Or cmbTestJ3openK121.SelectedIndex << 13
            dati(1) = cmbOutInvK121.SelectedIndex Or cmbOutOverK121.SelectedIndex << 2 Or cmbOutFaultK121.SelectedIndex << 4 Or cmbFilterK121.SelectedIndex << 8
            scala256(dati, txtInizioScalaK121, txtFondoScalaK121, txtOffsetK121)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function getDatiXmodbusT120(ByRef dati() As Integer, ByRef fn As String) As Boolean
        Return dati25(dati, cmbSensoreT120, cmbUnitaMisuraT120, cmbNfiliT120, cmbFiltroHzT120, cmbOutModeT120, cmbOutOverT120, cmbOutFaultT120, cmbOutFilterT120, txtInizioScalaT120, txtFineScalaT120, txtOffsetT120)
    End Function

    Private Function getDatiXmodbusK120(ByRef dati() As Integer, ByRef fn As String) As Boolean
        Return dati25(dati, cmbSensoreK120, cmbUnitaMisuraK120, cmbNfiliK120, cmbFiltroHzK120, cmbUscitaModoK120, cmbUscitaOverK120, cmbUscitaFaultK120, cmbUscitaFiltroK120, txtInizioScalaK120, txtFineScalaK120, txtOffsetK120)
    End Function

    'registri 0x25-0x2A; c: sensore, unita, fili, filtro Hz, modo, over, fault, filtro, inizio, fondo, offset
    Private Function dati25(ByVal dati() As Integer, ParamArray c() As Object) As Boolean
        Try
            ' Same shifts as T121, but the sensor is the raw list index and bit 11 carries the Hz
            ' filter.
            dati(0) = c(0).SelectedIndex Or c(1).SelectedIndex << 8 Or nfiliIni(c(2)) << 10 Or c(3).SelectedIndex << 11
            dati(1) = c(4).SelectedIndex Or c(5).SelectedIndex << 2 Or c(6).SelectedIndex << 4 Or c(7).SelectedIndex << 8
            ' Scale ends are tenths in 16 bits: -200.5 gives -2005, then 63531; 3272 °F, the
            ' highest limit btnOutScale allows, gives 32720, still below 32767.
            dati(2) = CInt(CSng(c(8).Text) * 10) And &HFFFF
            dati(3) = CInt(CSng(c(9).Text) * 10) And &HFFFF
            ' Offset here is a float at slots 4-5, not the x100 integer of scala256.
            frmOffset.setFloat(dati, 4, CSng(c(10).Text))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'TAG di 16 caratteri (spazi in coda) nei registri 48-55, due per registro, primo nel byte alto
    Private Function downloadTAG(ByRef pBar As ProgressBar) As Boolean
        ' Longer tags are cut to 16 characters.
        Dim s As String = txtTAG.Text.PadRight(16).Substring(0, 16)
        Dim dato(7) As Integer
        For i As Integer = 0 To 7
            ' Only the low byte of each UTF-16 character is kept: "AB" gives &H41 * &H100 + &H42 =
            ' &H4142.
            dato(i) = (AscW(s(2 * i)) And &HFF) * &H100 + (AscW(s(2 * i + 1)) And &HFF)
        Next
        ' Success means the reply array has at least one element.
        Return mRtu.Write_Multiple_Register(48, 8, dato).Length > 0
    End Function
#End Region

#Region "Pulsanti"
    Private Sub btnModello_Click(sender As Object, e As EventArgs) Handles btnT121.Click, btnT120.Click, btnK120RTD.Click, btnK121.Click
        ' Position in this array, so the button order must match perModello's T121, T120, K120,
        ' K121.
        device = Array.IndexOf({btnT121, btnT120, btnK120RTD, btnK121}, sender)
        mostraStato(2)
    End Sub

    'valori di default: Pt100, °C, 0-100, offset 0, 3 fili, uscite al primo valore
    Private Sub btnNuovaCfg_Click(sender As Object, e As EventArgs) Handles btnNuovaCfg.Click
        setStato9(0, {0, 0}, "")
        Select Case device
            Case 0
                setStato10(0, 0, 0, 100, 0, 0, 0, False)
                setStato11_new(0, 0, 0, 0, 3400, 0)
            Case 1
                setStato13(0, 0, 0, 100, 0, 0, 0)
                setStato14(0, 0, 0, 0)
            Case 2
                setStato16(0, 0, 0, 100, 0, 0, 0, 0)
                setStato17(0, 0, 0, 0)
            Case Else
                setStato19_file(0, 0, 0, 100, 0, 0, 0, False)
                setStato20(0, 0, 0, 0, 0, 0)
        End Select
        ' Each setStato call above also switched page; this leaves the model's input page showing.
        mostraStato(perModello(10, 13, 16, 19))
    End Sub

    Private Sub btnLoadFile_Click(sender As Object, e As EventArgs) Handles btnLoadFile.Click
        Dim dlg As New OpenFileDialog With {.Filter = "*.ini|*.ini"}
        If dlg.ShowDialog() = DialogResult.OK Then caricaCfg(dlg.FileName)
    End Sub

    ''' <summary>
    ''' Any exception from the loaders becomes one generic message.
    ''' </summary>
    Private Sub caricaCfg(ByVal f As String)
        Try
            Select Case device
                Case 0 : loadCfgDaFile(f)
                Case 1 : loadCfgDaFileT120(f)
                Case 2 : loadCfgDaFileK120(f)
                Case Else : loadCfgDaFileK121(f)
            End Select
        Catch ex As Exception
            visualizzaMsgErrore(My.Resources.ErroreIni)
        End Try
    End Sub

    Private Sub btnSaveCfgFile_Click(sender As Object, e As EventArgs) Handles btnSaveCfgFile.Click
        Dim dlg As New SaveFileDialog With {.Filter = "*.ini|*.ini"}
        If dlg.ShowDialog() = DialogResult.OK Then salvaCfg(dlg.FileName)
    End Sub

    Private Sub salvaCfg(ByVal f As String)
        Select Case device
            Case 0 : saveCfgFile(f)
            Case 1 : saveCfgFileT120(f)
            Case 2 : saveCfgFileK120(f)
            Case Else : saveCfgFileK121(f)
        End Select
    End Sub

    Private Sub Btn_InviaCfg_Click(sender As Object, e As EventArgs) Handles Btn_InviaCfg.Click, btnSendS311A.Click
        ' Nothing is sent when richiedeDispositivo returns True.
        If richiedeDispositivo() Then Exit Sub
        Dim pb As ProgressBar = If(sender Is btnSendS311A, pBar3, pBar1)
        Select Case device
            Case 0 : sendModbus(pb)
            Case 1 : sendModbusT120(pb)
            Case 2 : sendModbusK120(pb)
            Case Else : sendModbusK121(pb)
        End Select
    End Sub

    'pagine: 2 connessione, 3 dispositivo, 4 menu, ingresso, uscita (ingresso + 1), 9 invio
    Private Sub btnAvanti_Click(sender As Object, e As EventArgs) Handles btnAvanti.Click
        ' Input page by model, output page right after it: device 2 walks 16, 17, then 9. ing is
        ' at least 10, so it never clashes with the fixed cases; page 2 leaves the next page to
        ' leggiDatiDispositivo, and page 9 has no forward step.
        Dim ing As Integer = perModello(10, 13, 16, 19)
        Select Case stato
            Case 2 : leggiDatiDispositivo()
            Case 3 : mostraStato(4)
            Case 4 : mostraStato(ing)
            Case ing : mostraStato(ing + 1)
            Case ing + 1 : mostraStato(9)
        End Select
    End Sub

    Private Sub btnIndietro_Click(sender As Object, e As EventArgs) Handles btnIndietro.Click
        ' Mirror of btnAvanti: for device 1, page 9 goes to 14, 14 to 13, 13 to menu page 4. Pages
        ' 12, 15, 18 and 21 also return to the menu and cannot equal ing or ing + 1.
        Dim ing As Integer = perModello(10, 13, 16, 19)
        Select Case stato
            Case 2 : mostraStato(1)
            Case 3, 4 : mostraStato(2)
            Case 12, 15, 18, 21 : mostraStato(4)
            Case ing : mostraStato(4)
            Case ing + 1 : mostraStato(ing)
            Case 9 : mostraStato(ing + 1)
        End Select
    End Sub

    Private Sub btnHome_Click(sender As Object, e As EventArgs) Handles btnHome.Click
        mostraStato(1)
    End Sub

    Private Sub btnTornaMenuCfg_Click(sender As Object, e As EventArgs) Handles btnTornaMenuCfg.Click
        mostraStato(4)
    End Sub

    Private Sub btnChangeCfg_Click(sender As Object, e As EventArgs) Handles btnChangeCfg.Click
        mostraStato(perModello(10, 13, 16, 19))
    End Sub

    Private Function sensoreRTD() As Boolean
        'le prime voci delle liste sono le RTD (codici sotto 16); K120 ha solo RTD
        Return perModello(Inpt_type.SelectedIndex < 4, cmbSensoreT120.SelectedIndex < 4, True, Inpt_typeK121.SelectedIndex < 3)
    End Function

    'limiti in °C: RTD -200..850, termocoppie -200..1800 (in °F convertiti; x10 resta in 16 bit)
    Private Sub btnOutScale_Click(sender As Object, e As EventArgs) Handles btnOutScale.Click, btnOutScaleK121.Click, btnScalaT120.Click, btnScalaK120.Click
        Dim inizio As TextBox = perModello(txtInizioScala, txtInizioScalaT120, txtInizioScalaK120, txtInizioScalaK121)
        Dim fondo As TextBox = perModello(txtFondoScala, txtFineScalaT120, txtFineScalaK120, txtFondoScalaK121)
        Dim unita As ComboBox = perModello(cmbTempUnit, cmbUnitaMisuraT120, cmbUnitaMisuraK120, cmbTempUnitK121)
        Dim min As Single = -200
        ' In °F the limits become -328, 1562 and 3272.
        Dim max As Single = If(sensoreRTD(), 850, 1800)
        If unita.SelectedIndex = 1 Then
            min = min * 9 / 5 + 32
            max = max * 9 / 5 + 32
        End If
        Dim dlg As New frmScala(unita.Text, CDbl(inizio.Text), CDbl(fondo.Text), 1, min, max)
        If dlg.ShowDialog() = DialogResult.OK Then
            ' One decimal is the precision the tenths registers in dati25 can hold.
            inizio.Text = CStr(CSng(Math.Round(dlg.x4, 1)))
            fondo.Text = CStr(CSng(Math.Round(dlg.x20, 1)))
        End If
    End Sub

    'offset fra -100 e 100; modo 1 (RTD) azzera la correzione e legge lo scostamento dal dispositivo
    Private Sub btnCorrezione_Click(sender As Object, e As EventArgs) Handles btnCorrezione.Click, btnCorrezioneK121.Click, btnOffsetT120.Click, btnOffsetK120.Click
        Dim offset As TextBox = perModello(txtOffset, txtOffsetT120, txtOffsetK120, txtOffsetK121)
        Dim unita As ComboBox = perModello(cmbTempUnit, cmbUnitaMisuraT120, cmbUnitaMisuraK120, cmbTempUnitK121)
        ' Mode 1 for RTD sensors, 0 otherwise; the offset box must parse as a number or CSng
        ' throws.
        Dim dlg As New frmOffset(If(sensoreRTD(), 1, 0), CStr(cmbModbusCom.SelectedItem), CSng(offset.Text), unita.Text, 100, -100, offline)
        If dlg.ShowDialog() = DialogResult.OK Then offset.Text = CStr(CSng(dlg.numOffset.Value))
    End Sub
#End Region
End Class
