''' <summary>
''' Lets the user set an input range and an output range (defaulting to 4 to 20), then fits a
''' straight line through them. Every ValueChanged handler runs calc, which keeps both ranges
''' ordered and computes the line. It stores in x4 and x20 the inputs that map to outputs 4 and 20.
''' If either falls outside the input limits, calc resets all four controls. The confirm button sets
''' OK only when calc succeeds; otherwise an error message is shown and the form stays open.
''' </summary>
Public Class frmScala
    ''' <summary>
    ''' Inputs that the line maps to outputs 4 and 20; written only by calc.
    ''' </summary>
    Public x4, x20 As Double
    ''' <summary>
    ''' While False, calc returns True without validating or computing anything.
    ''' </summary>
    Public calcEnable As Boolean
    Public Sub New(unit As String, inizioScala As Double, fineScala As Double, ncifre As Integer, scalaMin As Single, scalaMax As Single)

        InitializeComponent()
        lblUnitInizioScala.Text = unit
        lblUnitFondoScala.Text = unit

        numInizioScala.Maximum = scalaMax
        numInizioScala.Minimum = scalaMin
        numFondoScala.Maximum = scalaMax
        numFondoScala.Minimum = scalaMin

        numFondoScala.DecimalPlaces = ncifre
        numInizioScala.DecimalPlaces = ncifre


        ' NumericUpDown.Value throws when outside Minimum..Maximum, so both inputs are clamped to
        ' the new limits first, as the controls hold them (Decimal).
        If inizioScala < numInizioScala.Minimum Then inizioScala = numInizioScala.Minimum
        If inizioScala > numInizioScala.Maximum Then inizioScala = numInizioScala.Maximum
        If fineScala < numFondoScala.Minimum Then fineScala = numFondoScala.Minimum
        If fineScala > numFondoScala.Maximum Then fineScala = numFondoScala.Maximum


        ' Each Value assignment below fires ValueChanged, which would otherwise run calc while the
        ' controls are only partly set.
        calcEnable = False

        numInizioScala.Value = inizioScala
        numFondoScala.Value = fineScala

        numOutMin.Value = 4
        numOutMax.Value = 20
        calcEnable = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Function calc() As Boolean
        If calcEnable = False Then Return True
        Try
            ' Equal bounds would divide by zero and reversed bounds would flip the slope, so an
            ' unordered pair is reset to its widest span.
            If Me.numOutMax.Value <= numOutMin.Value Then
                ' Writing Value here fires ValueChanged, which runs calc again on the updated
                ' controls.
                numOutMax.Value = numOutMax.Maximum
                numOutMin.Value = numOutMin.Minimum
            End If

            If Me.numFondoScala.Value <= numInizioScala.Value Then
                numFondoScala.Value = numFondoScala.Maximum
                numInizioScala.Value = numInizioScala.Minimum
            End If

            Dim m, q As Decimal
            Dim x2, y2, y1, x1 As Decimal


            ' The line passes through (inizio, outMin) and (fondo, outMax).
            x2 = numInizioScala.Value
            x1 = numFondoScala.Value
            y2 = numOutMin.Value
            y1 = numOutMax.Value


            'and perform our calculation
            m = (y1 - y2) / (x1 - x2)
            ' Example: inputs 0 to 100 with outputs 0 to 20 give m = 0.2 and q = 0, so x4 = 20 and
            ' x20 = 100.
            q = (y2 - m * x2)
            x4 = (4 - CDbl(q)) / CDbl(m)
            x20 = (20 - CDbl(q)) / CDbl(m)

            ' Both points must fall within the input limits, allowing 0.1 of slack; otherwise
            ' everything returns to 4..20 over the full input range and calc reports failure.
            If x4 >= numInizioScala.Minimum - 0.1 And x4 <= numInizioScala.Maximum + 0.1 And x20 >= numInizioScala.Minimum - 0.1 And x20 <= numInizioScala.Maximum + 0.1 Then
                Return True
            Else
                numOutMax.Value = 20
                numOutMin.Value = 4
                numFondoScala.Value = numFondoScala.Maximum
                numInizioScala.Value = numInizioScala.Minimum
                Return False
            End If
        Catch ex As Exception
            ' Any exception, such as a Decimal overflow, gets the same reset and failure result.
            numOutMax.Value = 20
            numOutMin.Value = 4
            numFondoScala.Value = numFondoScala.Maximum
            numInizioScala.Value = numInizioScala.Minimum
            Return False
        End Try
    End Function
    Private Sub numInizioScala_ValueChanged(sender As Object, e As EventArgs) Handles numInizioScala.ValueChanged
        calc()
    End Sub

    Private Sub numOutMin_ValueChanged(sender As Object, e As EventArgs) Handles numOutMin.ValueChanged
        calc()
    End Sub

    Private Sub numFondoScala_ValueChanged(sender As Object, e As EventArgs) Handles numFondoScala.ValueChanged
        calc()

    End Sub

    Private Sub numOutMax_ValueChanged(sender As Object, e As EventArgs) Handles numOutMax.ValueChanged
        calc()

    End Sub

    Private Sub btnOutScale_Click(sender As Object, e As EventArgs) Handles btnOutScale.Click
        If calc() = True Then
            DialogResult = DialogResult.OK
            Me.Hide()
        Else
            visualizzaMsgErrore(My.Resources.errScala)
        End If

    End Sub
    Public Sub visualizzaMsgErrore(s As String)

        ' The message dialog receives this form's location and size and is disposed once
        ' dismissed.
        Dim p = New frmVisualizzaMessaggio(0, s, Me.Location, Me.Size)
        p.ShowDialog()
        p.Dispose()
    End Sub

End Class
