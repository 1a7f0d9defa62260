'Chiamate per reflection, stand-in del dispositivo e chiusura dei messaggi modali
Friend Module Aiuto
    Public Const Porta As String = "/dev/ttyUSB1"
    Const Tutti = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic

    Function Chiama(o As Object, nome As String, ParamArray a() As Object) As Object
        Return o.GetType().GetMethod(nome, Tutti).Invoke(o, a)
    End Function

    Function Campo(o As Object, nome As String) As Object
        Return o.GetType().GetField(nome, Tutti).GetValue(o)
    End Function

    Sub Clic(o As Object, nome As String)
        Chiama(o, nome & "_Click", Nothing, EventArgs.Empty)
    End Sub

    'valore del modello d (0 T121, 1 T120, 2 K120, 3 K121)
    Function Di(Of T)(d As Integer, ParamArray v() As T) As T
        Return v(d)
    End Function

    'il form come lo crea il programma, con la porta del dispositivo e il modello d scelto
    Function Forma(d As Integer) As EasyLP.FormProceduraGuidata
        Dim f As New EasyLP.FormProceduraGuidata
        f.cmbModbusCom.SelectedIndex = f.cmbModbusCom.Items.Add(Porta)
        Chiama(f, "btnModello_Click", Di(d, f.btnT121, f.btnT120, f.btnK120RTD, f.btnK121), EventArgs.Empty)
        Return f
    End Function

    Function Testo(nome As String) As String
        Return EasyLP.My.Resources.ResourceManager.GetString(nome)
    End Function
End Module

'stubs/device/device.py su Porta con i registri dati; Dump legge il JSON che scrive
Friend Class Dispositivo
    Implements IDisposable
    ReadOnly p As Process
    ReadOnly json As String = Path.GetTempFileName()

    Sub New(ParamArray registri() As String)
        Dim radice As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(radice, "stubs"))
            radice = Path.GetDirectoryName(radice.TrimEnd("/"c))
        Loop
        p = Process.Start(New ProcessStartInfo("python3", $"""{radice}/stubs/device/device.py"" {Porta} ""{json}"" {String.Join(" ", registri)}") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        If p.StandardOutput.ReadLine() <> "ready" Then Throw New Exception("device.py")
    End Sub

    Function Dump() As Dictionary(Of Integer, Integer)
        Dim r As New Dictionary(Of Integer, Integer)
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(File.ReadAllText(json), """(\d+)"": (\d+)")
            r(CInt(m.Groups(1).Value)) = CInt(m.Groups(2).Value)
        Next
        Return r
    End Function

    Sub Dispose() Implements IDisposable.Dispose
        Process.Start("kill", "-TERM " & p.Id).WaitForExit()
        p.WaitForExit()
        File.Delete(json)
    End Sub
End Class

'chiude ogni frmVisualizzaMessaggio aperto registrandone il testo; Azione agisce sugli altri dialoghi
Friend Class Messaggi
    Implements IDisposable
    Public ReadOnly Testi As New List(Of String)
    Public Azione As Action(Of Form)
    ReadOnly t As New Timer With {.Interval = 100}
    Dim inAzione As Boolean

    Sub New()
        AddHandler t.Tick, AddressOf Tick
        t.Start()
    End Sub

    Sub Tick(s As Object, e As EventArgs)
        For Each f In Application.OpenForms.OfType(Of Form).ToArray()
            If Not f.Visible Then Continue For
            If TypeOf f Is EasyLP.frmVisualizzaMessaggio Then
                Testi.Add(CType(f, EasyLP.frmVisualizzaMessaggio).lblMessaggio.Text)
                f.Close()
            ElseIf Azione IsNot Nothing AndAlso Not inAzione AndAlso f.Modal Then
                'fuori dal Tick: un messaggio aperto dall'azione va chiuso dai Tick seguenti
                inAzione = True
                f.BeginInvoke(Sub()
                                  Azione(f)
                                  inAzione = False
                              End Sub)
            End If
        Next
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        t.Dispose()
    End Sub
End Class
