'Editor del file di linearizzazione (T121/K121): riga di intestazione, righe "XXXXh,YYYYh"
'(x il primo valore, y il secondo) in blocchi di cinque, riga finale "NNNNh" = numero dei punti.
'Il segmento non sta nel file: letto, e' il blocco del punto (1-4); aggiunto, quello scelto.
Public Class frmLinearizzazione
    Private ReadOnly nomeFile As String
    Private ReadOnly punti As New List(Of ucPunto)

    Public Sub New(ByVal f As String)
        InitializeComponent()
        nomeFile = f
        For Each p As ucPunto In leggiPunti(f)
            aggiungi(p)
        Next
        mostraPunti()
    End Sub

    Friend Shared Function leggiPunti(ByVal f As String) As List(Of ucPunto)
        Dim righe() As String = IO.File.ReadAllLines(f)
        Dim r As New List(Of ucPunto)
        For i As Integer = 1 To esa(righe(righe.Length - 1))
            Dim v() As String = righe(i).Split(","c)
            r.Add(New ucPunto(esa(v(0)), esa(v(1)), 0, 0, Math.Min((i - 1) \ 5 + 1, 4)))
        Next
        Return r
    End Function

    'come downloadFile: numero esadecimale seguito da una lettera
    Private Shared Function esa(ByVal s As String) As Integer
        s = s.Trim()
        Return Integer.Parse(s.Substring(0, s.Length - 1), Globalization.NumberStyles.HexNumber)
    End Function

    'blocchi completi di cinque righe: l'ultimo si completa ripetendo l'ultimo punto
    Friend Shared Sub scriviPunti(ByVal f As String, ByVal p As List(Of ucPunto))
        Dim righe As New List(Of String) From {"X,Y"}
        For i As Integer = 0 To ((p.Count + 4) \ 5) * 5 - 1
            Dim q As ucPunto = p(Math.Min(i, p.Count - 1))
            righe.Add(String.Format("{0:X4}h,{1:X4}h", CInt(q.x), CInt(q.y)))
        Next
        righe.Add(String.Format("{0:X4}h", p.Count))
        IO.File.WriteAllLines(f, righe)
    End Sub

    Private Sub aggiungi(ByVal p As ucPunto)
        punti.Add(p)
        AddHandler p.selezionato, Sub(x) seleziona(p)
    End Sub

    Private Sub seleziona(ByVal s As ucPunto)
        For Each p As ucPunto In punti
            p.selectPunto(p Is s)
        Next
    End Sub

    'righe in ordine di x (ucPunto.CompareTo)
    Private Sub mostraPunti()
        punti.Sort()
        flpPunti.Controls.Clear()
        flpPunti.Controls.AddRange(punti.ToArray())
    End Sub

    Private Sub btnAggiungi_Click(sender As Object, e As EventArgs) Handles btnAggiungi.Click
        aggiungi(New ucPunto(numX.Value, numY.Value, 0, 0, CInt(numSeg.Value)))
        mostraPunti()
    End Sub

    Private Sub btnRimuovi_Click(sender As Object, e As EventArgs) Handles btnRimuovi.Click
        Dim s As ucPunto = punti.Find(Function(p) p.get_selectPunto())
        If s Is Nothing Then Exit Sub
        punti.Remove(s)
        s.Dispose()
        mostraPunti()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        scriviPunti(nomeFile, punti)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
