' Dialog for editing an offset value in a numeric field, set up for one of two modes. In mode 1
' with a device connected, it shows a message and writes a zero float to the device over Modbus. A
' timer then keeps reading a float from the device and shows it, clamped to the allowed range.
' Every serial exchange opens the port at 9600 8N1, talks to slave 1, and closes the port again.
' OK and Cancel stop the timer and hide the form, so the caller reads DialogResult and the field's
' value afterwards.
Imports System.IO.Ports

Public Class frmOffset

    Private mCom As String
    Private mSer As New Controlli.clsSeriale
    Private mModbus As New Controlli.clsModbus
    Private offline As Boolean

    Public Sub New(ByVal mode As Integer, com As String, ByVal offset As Single, ByVal unit As String, ByVal offmax As Single, ByVal offmin As Single, ByVal offl As Boolean)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mCom = com

        If mode = 1 Then

            btnReadT121.Visible = False
            ' gestione Offset RTD
            Me.lblUnitOffset.Text = unit
            Me.numOffset.DecimalPlaces = 2
            ' The last array element holds the decimal scale in bits 16 to 23, and 131072 is 2
            ' shifted left 16, so the increment is 0.01 to match the two decimal places.
            Me.numOffset.Increment = New System.Decimal(New Integer() {1, 0, 0, 131072})
            Me.numOffset.Minimum = New System.Decimal(offmin)
            Me.numOffset.Maximum = New System.Decimal(offmax)
            ' The offset is clamped before Value is assigned, because NumericUpDown throws when
            ' Value is outside Minimum..Maximum.
            If offset < offmin Then offset = offmin
            If offset > offmax Then offset = offmax
            Me.numOffset.Value = New System.Decimal(offset)

            offline = offl ' modalita offline
            ' In offline mode, Exit Sub skips every device access and the timer, so the field
            ' keeps the offset passed in.
            If offline Then
                Me.numOffset.ReadOnly = False
                Me.numOffset.Enabled = True
                Exit Sub
            Else
                Me.numOffset.ReadOnly = False
                Me.numOffset.Enabled = True
                visualizzaMsg(My.Resources.ccRTD)
                ' azzeraRTD swallows its own errors, so the timer starts even if the zero write
                ' fails.
                azzeraRTD()
                Timer1.Start()
            End If

        Else
            btnReadT121.Visible = False
            ' gestione OffsetScale
            Me.lblUnitOffset.Text = unit
            Me.numOffset.DecimalPlaces = 1
            ' Here 65536 is 1 shifted left 16, giving scale 1 and an increment of 0.1.
            Me.numOffset.Increment = New System.Decimal(New Integer() {1, 0, 0, 65536})
            Me.numOffset.Minimum = New System.Decimal(offmin)
            Me.numOffset.Maximum = New System.Decimal(offmax)
            If offset < offmin Then offset = offmin
            If offset > offmax Then offset = offmax
            Me.numOffset.Value = New System.Decimal(offset)
            Me.numOffset.ReadOnly = False
            Me.numOffset.Enabled = True
        End If

    End Sub

    Public Sub visualizzaMsg(ByVal s As String)

        Dim dlgM As New frmVisualizzaMessaggio(1, s, Me.Location, Me.Size)
        dlgM.ShowDialog()

    End Sub

    ''' <summary>
    ''' Splits the single into two 16-bit words, with the high word at ind and the low word at
    ''' ind+1; with BitConverter's little-endian bytes, 1.0 gives reply(ind)=&amp;H3F80 and
    ''' reply(ind+1)=0.
    ''' </summary>
    Public Shared Sub setFloat(ByRef reply() As Integer, ByVal ind As Integer, ByVal s As Single)
        Dim m() As Byte = System.BitConverter.GetBytes(s)
        reply(ind + 1) = m(1) * &H100 + m(0)
        reply(ind) = m(3) * &H100 + m(2)
    End Sub

    ''' <summary>
    ''' Reverses setFloat, so each word must be in 0..65535 to rebuild the bytes.
    ''' </summary>
    Public Shared Function getFloat(ByRef reply() As Integer, ByVal ind As Integer) As Single
        Dim m(3) As Byte

        m(1) = reply(ind + 1) \ &H100
        m(0) = reply(ind + 1) Mod &H100
        m(3) = reply(ind) \ &H100
        m(2) = reply(ind) Mod &H100

        Return System.BitConverter.ToSingle(m, 0)
    End Function

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Stopping first keeps ticks from overlapping a slow exchange; the restart happens only
        ' after a successful read, so one failure ends the polling.
        Timer1.Stop()

        Try
            If mSer.Serial_isOpen() Then
                mSer.Serial_Close()
            End If
            mSer.Serial_Open(mCom, 9600, Parity.None, 8, StopBits.One, 300, Handshake.None)

            mModbus.Modbus_setSerial(mSer)
            mModbus.Address = 1
            mModbus.nRetry = 3
            mModbus.Timeout = 300

            Dim reply() As Integer = mModbus.Read_Holding_Registers(18, 2)
            Dim val As Single = getFloat(reply, 0)
            ' The read value is clamped against the control's limits so the Value assignment
            ' cannot throw.
            If val < numOffset.Minimum Then
                val = numOffset.Minimum
            End If
            If val > numOffset.Maximum Then
                val = numOffset.Maximum
            End If
            numOffset.Value = CDec(val)

            mSer.Serial_Close()

            Timer1.Start()

        Catch ex As Exception
            ' Any open, timeout or conversion failure reports an error and closes the dialog as
            ' Cancel.
            If mSer.Serial_isOpen() Then mSer.Serial_Close()
            visualizzaMsg(My.Resources.errReadRtd)
            DialogResult = DialogResult.Cancel
            Me.Hide()
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Timer1.Stop()
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub btnOutScale_Click(sender As Object, e As EventArgs) Handles btnOutScale.Click
        Timer1.Stop()
        DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub azzeraRTD()

        Try
            If mSer.Serial_isOpen() Then
                mSer.Serial_Close()
            End If
            mSer.Serial_Open(mCom, 9600, Parity.None, 8, StopBits.One, 300, Handshake.None)

            mModbus.Modbus_setSerial(mSer)
            mModbus.Address = 1
            mModbus.nRetry = 3
            mModbus.Timeout = 300

            Dim dato(1) As Integer
            setFloat(dato, 0, 0)
            ' Writes 0.0 as two consecutive registers starting at 41.
            mModbus.Write_Multiple_Register(41, 2, dato)

            mSer.Serial_Close()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does the same single read as a timer tick, but a failure only closes the port and shows no
    ''' message.
    ''' </summary>
    Private Sub leggiRTD()

        Try
            If mSer.Serial_isOpen() Then
                mSer.Serial_Close()
            End If
            mSer.Serial_Open(mCom, 9600, Parity.None, 8, StopBits.One, 300, Handshake.None)

            mModbus.Modbus_setSerial(mSer)
            mModbus.Address = 1
            mModbus.nRetry = 3
            mModbus.Timeout = 300

            Dim reply() As Integer = mModbus.Read_Holding_Registers(18, 2)
            Dim val As Single = getFloat(reply, 0)
            If val < numOffset.Minimum Then
                val = numOffset.Minimum
            End If
            If val > numOffset.Maximum Then
                val = numOffset.Maximum
            End If
            numOffset.Value = CDec(val)
            mSer.Serial_Close()

        Catch ex As Exception
            If mSer.Serial_isOpen() Then mSer.Serial_Close()
        End Try
    End Sub

    Private Sub btnReadT121_Click(sender As Object, e As EventArgs) Handles btnReadT121.Click
        leggiRTD()
    End Sub
End Class
