''' <summary>
''' Any tipo other than 0 gets the information icon; placement halves each size gap, so a 300-wide
''' form over a 400-wide caller starts 50 right of posizione.X.
''' </summary>
Public Class frmVisualizzaMessaggio

    ' tipo: 0 error, 1 information; centred over the caller's rectangle
    Public Sub New(tipo As Integer, testo As String, posizione As Point, dimensione As Size)
        InitializeComponent()
        lblMessaggio.Text = testo
        picIcona.Image = If(tipo = 0, SystemIcons.Error, SystemIcons.Information).ToBitmap()
        Me.Location = New Point(posizione.X + (dimensione.Width - Me.Width) \ 2, posizione.Y + (dimensione.Height - Me.Height) \ 2)
    End Sub
End Class
