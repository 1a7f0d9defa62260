' Stand-in for the maker's Modbus library: a Modbus RTU master (functions 3, 6, 16) over clsSeriale.
Namespace Controlli
    Public Class clsModbus
        Private ser As clsSeriale
        Public Property Address As Integer
        Public Property nRetry As Integer
        Public Property Timeout As Integer

        Public Sub Modbus_setSerial(s As clsSeriale)
            ser = s
        End Sub

        Public Function Read_Holding_Registers(addr As Integer, n As Integer) As Integer()
            Dim r = Scambia(3, Parole(addr, n), 5 + 2 * n)
            Dim v(If(r.Length = 0, -1, n - 1)) As Integer
            For i = 0 To v.Length - 1
                v(i) = r(3 + 2 * i) * 256 + r(4 + 2 * i)
            Next
            Return v
        End Function

        Public Function Write_Single_Register(addr As Integer, value As Integer) As Byte()
            Return Scambia(6, Parole(addr, value), 8)
        End Function

        Public Function Write_Multiple_Register(addr As Integer, n As Integer, data() As Integer) As Byte()
            Dim pdu = Parole(addr, n)
            pdu.Add(CByte(2 * n))
            pdu.AddRange(Parole(data.Take(n).ToArray()))
            Return Scambia(16, pdu, 8)
        End Function

        Private Shared Function Parole(ParamArray w() As Integer) As List(Of Byte)
            Dim b As New List(Of Byte)
            For Each x In w
                b.Add(CByte((x >> 8) And 255))
                b.Add(CByte(x And 255))
            Next
            Return b
        End Function

        Private Shared Function Crc(b As List(Of Byte), n As Integer) As Integer
            Dim c = &HFFFF
            For i = 0 To n - 1
                c = c Xor b(i)
                For k = 1 To 8
                    c = If((c And 1) = 1, (c >> 1) Xor &HA001, c >> 1)
                Next
            Next
            Return c
        End Function

        ' Sends the request and returns the reply frame of lung bytes; empty after nRetry failed tries.
        Private Function Scambia(fc As Byte, pdu As List(Of Byte), lung As Integer) As Byte()
            pdu.InsertRange(0, {CByte(Address), fc})
            Dim c = Crc(pdu, pdu.Count)
            pdu.Add(CByte(c And 255))
            pdu.Add(CByte(c >> 8))
            For t = 1 To Math.Max(nRetry, 1)
                Dim r As New List(Of Byte)
                Try
                    ser.Scarta()
                    ser.Scrivi(pdu.ToArray())
                    Dim fine = Environment.TickCount + Timeout
                    Do While r.Count < lung AndAlso Not (r.Count >= 5 AndAlso r(1) <> fc) AndAlso Environment.TickCount < fine
                        r.AddRange(ser.Ricevi(fine - Environment.TickCount))
                    Loop
                Catch ex As IOException
                End Try
                If r.Count = lung AndAlso r(0) = Address AndAlso r(1) = fc AndAlso Crc(r, lung - 2) = r(lung - 2) + 256 * r(lung - 1) Then Return r.ToArray()
            Next
            Return New Byte() {}
        End Function
    End Class
End Namespace
