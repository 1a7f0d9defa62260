Partial Public Class FormProceduraGuidata

    ''' <summary>
    ''' Read only by the update check; an absent key reads as the empty default and is reported as
    ''' an error naming the ini file.
    ''' </summary>
    Private Const keyUpdateUrl As String = "UPDATE_URL"

#Region "Menu"
    'editor della linearizzazione: il file accanto a EasyLP.dll, quello che downloadFile invia
    Private Sub btnLin_Click(sender As Object, e As EventArgs) Handles btnLinT121.Click, btnLinK121.Click
        ' Any sender other than btnLinT121 opens the K121 table; the dialog is modal, so the file
        ' is edited before the click returns.
        Dim dlg As New frmLinearizzazione(fileLin(If(sender Is btnLinT121, "LinT121.txt", "LinK121.txt")))
        dlg.ShowDialog()
    End Sub

    'italiano <-> inglese: LANGUAGE in inifile (letto all'avvio), cultura e testi del form
    Private Sub LinguaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LinguaToolStripMenuItem.Click
        Dim res As New ComponentModel.ComponentResourceManager(GetType(FormProceduraGuidata))
        'chiave di ogni testo nella lingua attuale: piu' controlli condividono una chiave, quindi si traduce per testo
        Dim chiavi As New Dictionary(Of String, String)
        ' The map is built from the current culture before switching, so each text now on screen
        ' can be looked up; the ContainsKey check keeps the first key of a repeated text, since
        ' Add would throw on a duplicate, and texts absent from this one set stay as they are.
        For Each d As DictionaryEntry In res.GetResourceSet(Threading.Thread.CurrentThread.CurrentUICulture, True, True)
            If TypeOf d.Value Is String AndAlso Not chiavi.ContainsKey(d.Value) Then chiavi.Add(d.Value, d.Key)
        Next
        ' Anything other than en becomes en, so each click toggles; the value is written back so
        ' the constructor picks it up at the next start.
        cult = If(cult = "en", "it", "en")
        clsINI.INI_SCRIVI(inifile, sezMain, keyLanguage, cult)
        ' Must precede ApplyResources and GetString, which read the UI culture when none is
        ' passed.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(cult)
        ' Reapplies the form's own properties, such as its title.
        res.ApplyResources(Me, "$this")
        traduci(Me.Controls, res, chiavi)
        ' Menu items live in the strip's Items, not in Controls, so traduci never reaches them;
        ' only the items in this array are translated.
        For Each m As ToolStripMenuItem In {FileToolStripMenuItem, EsciToolStripMenuItem, LinguaToolStripMenuItem, HelpT121ToolStripMenuItem, InformazioniToolStripMenuItem, VerificaAggiornamentoToolStripMenuItem}
            m.Text = tradotto(m.Text, res, chiavi)
        Next
    End Sub

    Private Sub traduci(ByVal cc As Control.ControlCollection, ByVal res As ComponentModel.ComponentResourceManager, ByVal chiavi As Dictionary(Of String, String))
        For Each c As Control In cc
            c.Text = tradotto(c.Text, res, chiavi)
            If TypeOf c Is ComboBox Then
                Dim cb As ComboBox = CType(c, ComboBox)
                For i As Integer = 0 To cb.Items.Count - 1
                    cb.Items(i) = tradotto(CStr(cb.Items(i)), res, chiavi)
                Next
            End If
            traduci(c.Controls, res, chiavi)
        Next
    End Sub

    ''' <summary>
    ''' Reverse lookup: the old text gives its key, the key gives the text in the culture now
    ''' current; Nothing or a text with no key comes back unchanged.
    ''' </summary>
    Private Function tradotto(ByVal s As String, ByVal res As ComponentModel.ComponentResourceManager, ByVal chiavi As Dictionary(Of String, String)) As String
        If s Is Nothing OrElse Not chiavi.ContainsKey(s) Then Return s
        Return res.GetString(chiavi(s))
    End Function

    Private Sub HelpT121ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpT121ToolStripMenuItem.Click
        ' Always the T121 page, whatever device is selected; btnHelp picks by model.
        apriHelp("HelpT121.html")
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        apriHelp(perModello("HelpT121.html", "HelpT120.html", "HelpK120.html", "HelpK121.html"))
    End Sub

    'pagina HTML accanto a EasyLP.dll, aperta col visualizzatore del sistema
    Private Sub apriHelp(ByVal nome As String)
        Try
            ' Opening a document path starts its associated program; any failure, such as a
            ' missing file, becomes an error message with the file name.
            Diagnostics.Process.Start(fileLin(nome))
        Catch ex As Exception
            visualizzaMsgErrore(My.Resources.errHelp & nome)
        End Try
    End Sub

    Private Sub InformazioniToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InformazioniToolStripMenuItem.Click
        Dim n As Reflection.AssemblyName = GetType(FormProceduraGuidata).Assembly.GetName()
        visualizzaMsg(String.Format(My.Resources.msgInfo, n.Name, n.Version))
    End Sub

    'UPDATE_URL in inifile: l'indirizzo di un testo con il numero dell'ultima versione
    Private Sub VerificaAggiornamentoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerificaAggiornamentoToolStripMenuItem.Click
        Dim url As String = clsINI.INI_LEGGI(inifile, sezMain, keyUpdateUrl, "")
        If url = "" Then
            visualizzaMsgErrore(My.Resources.errUpdateUrl & inifile)
            Exit Sub
        End If
        Try
            ' esitoAggiornamento runs inside the Try, so a malformed version text is reported with
            ' the same download error as a network failure.
            visualizzaMsg(esitoAggiornamento(New Net.WebClient().DownloadString(url)))
        Catch ex As Exception
            visualizzaMsgErrore(My.Resources.errAggiornamento & url)
        End Try
    End Sub

    Friend Shared Function esitoAggiornamento(ByVal ultima As String) As String
        Dim v As Version = Version.Parse(ultima.Trim())
        If v > GetType(FormProceduraGuidata).Assembly.GetName().Version Then Return String.Format(My.Resources.nuovaVersione, v)
        Return My.Resources.versioneAggiornata
    End Function

    Private Sub EsciToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EsciToolStripMenuItem.Click
        Me.Close()
    End Sub
#End Region
End Class
