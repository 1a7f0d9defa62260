' Stand-in for the maker's serial library: the port is opened as its device file (a pty under Mono).
' Line settings do not apply to a device file. Waits use poll(2), so no read is left pending at Close.
Namespace Controlli
    Public Class clsSeriale
        Private fs As FileStream
        Private buf(255) As Byte

        <StructLayout(LayoutKind.Sequential)>
        Private Structure PollFd
            Public fd As Integer
            Public events As Short
            Public revents As Short
        End Structure

        <DllImport("libc")>
        Private Shared Function poll(ByRef f As PollFd, n As ULong, ms As Integer) As Integer
        End Function

        Public Sub Serial_Open(port As String, baud As Integer, parity As Parity, dataBits As Integer, stopBits As StopBits, timeout As Integer, handshake As Handshake)
            Serial_Close()
            fs = New FileStream(port, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        End Sub

        Public Function Serial_isOpen() As Boolean
            Return fs IsNot Nothing
        End Function

        Public Sub Serial_Close()
            If fs IsNot Nothing Then fs.Dispose()
            fs = Nothing
        End Sub

        Friend Sub Scrivi(b() As Byte)
            fs.Write(b, 0, b.Length)
            fs.Flush()
        End Sub

        ' The bytes that arrive within ms milliseconds (empty if none).
        Friend Function Ricevi(ms As Integer) As Byte()
            Dim p As New PollFd With {.fd = fs.SafeFileHandle.DangerousGetHandle().ToInt32(), .events = 1}
            If poll(p, 1UL, Math.Max(ms, 0)) <= 0 Then Return New Byte() {}
            Dim n = fs.Read(buf, 0, buf.Length)
            Dim r(n - 1) As Byte
            Array.Copy(buf, r, n)
            Return r
        End Function

        Friend Sub Scarta()
            Do While Ricevi(0).Length > 0
            Loop
        End Sub
    End Class
End Namespace
