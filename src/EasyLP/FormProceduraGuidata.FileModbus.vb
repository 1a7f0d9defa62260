' Moves a device configuration between INI files, the form's controls and a device reached over
' Modbus RTU on a serial port. The load methods read the keys of section sezGenerale and pass the
' values to one device family's setStato calls. The save methods write the current control
' selections back under the same keys, so each family pairs one saver with one loader. The
' sendModbus methods open the selected COM port, fill a register buffer through the matching
' getDatiXmodbus call, write it and end with 0x8000 to register 0x1B, closing the port on every
' exit path. The shared field device picks which error text the failure helpers show.
Imports System.IO
Imports System.Threading
Imports System.Globalization


Partial Public Class FormProceduraGuidata
    Inherits System.Windows.Forms.Form

#Region "Load & Save Cfg from file"
    ''' <summary>
    ''' Every value read outside the Try block goes through CInt or CSng, so text that is not a
    ''' number throws out of this method and none of the setStato calls at the end runs.
    ''' </summary>
    Private Sub loadCfgDaFile(ByVal f As String) 'load config from file ini
        Dim sensorVal As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keySensor, ""))
        Dim unitSensor As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyUnitSensor, ""))
        Dim nfili As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyNfili, ""))
        Dim offset As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyOffset, "")) 'signle con . per decimale
        Dim inizioS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyInizioScala, ""))
        Dim fineS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyFondoScala, ""))
        Dim cjc As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyCJC, ""))
        Dim out0Inv As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutInv, ""))
        Dim out0OverR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutOver, ""))
        Dim out0FaultR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutFault, ""))
        ' Ends as 3400 unless the file marks the newer firmware, in which case it comes from
        ' keymAOut_on_fail.
        Dim m_Aout_on_fail As Integer        'analog out 
        Try
            ' The stored firmware index selects the combo entry and sets the shared field newfw:
            ' index 0 gives 0 and any other index gives 1. A stored -1 clears the selection and,
            ' not being 0, also gives 1. Text that is not a number, or an index beyond the combo's
            ' items, lands in the Catch and is treated as firmware 0.
            ComboBoxVersioneFW.SelectedIndex = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyNewFw, ""))
            If ComboBoxVersioneFW.SelectedIndex = 0 Then
                newfw = 0
            Else
                newfw = 1
            End If
        Catch ex As Exception
            ' This 3400 matches what the Else branch below applies anyway, since newfw is 0 after
            ' the Catch.
            m_Aout_on_fail = 3400
            newfw = 0
        End Try
        ' keymAOut_on_fail is read only when newfw is 1; with newfw 0 the key is never read, so
        ' its content cannot make the load fail.
        If newfw = 1 Then
            m_Aout_on_fail = CInt(clsINI.INI_LEGGI(f, sezGenerale, keymAOut_on_fail, ""))
        Else
            m_Aout_on_fail = 3400
        End If
        Dim filter As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyFilter, ""))
        Dim j3open As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyJ3open, ""))

        ' The three setStato calls run in this order and only after every read has succeeded; the
        ' False and the fixed setStato9 arguments come from this method, not from the file.
        setStato10(sensorVal, unitSensor, inizioS, fineS, offset, cjc, nfili, False)
        setStato11_new(j3open, out0Inv, out0OverR, out0FaultR, m_Aout_on_fail, filter)
        setStato9(0, {0, 0}, "") 'caso 4-20 imposto corrente se 0 0-1V se 1 0.25-1.25
    End Sub
    ''' <summary>
    ''' Same read pattern for the K121 controls without the firmware and analog-fail keys:
    ''' saveCfgFileK121 writes keyNewFw and keymAOut_on_fail, but this loader does not read them
    ''' back.
    ''' </summary>
    Private Sub loadCfgDaFileK121(ByVal f As String) 'load config from file ini
        Dim sensorVal As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keySensor, ""))
        Dim unitSensor As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyUnitSensor, ""))
        Dim nfili As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyNfili, ""))
        Dim offset As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyOffset, "")) 'signle con . per decimale
        Dim inizioS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyInizioScala, ""))
        Dim fineS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyFondoScala, ""))
        Dim cjc As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyCJC, ""))
        Dim out0Inv As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutInv, ""))
        Dim out0OverR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutOver, ""))
        Dim out0FaultR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutFault, ""))
        Dim filter As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyFilter, ""))
        Dim j3open As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyJ3open, ""))

        setStato19_file(sensorVal, unitSensor, inizioS, fineS, offset, cjc, nfili, False)
        ' Inpt_typeK121.SelectedIndex is read after setStato19_file has run, so setStato20
        ' receives whatever index that call left selected rather than a value taken from the file.
        setStato20(Inpt_typeK121.SelectedIndex, j3open, out0Inv, out0OverR, out0FaultR, filter)
        setStato9(0, {0, 0}, "") 'caso 4-20 imposto corrente se 0 0-1V se 1 0.25-1.25
    End Sub
    ''' <summary>
    ''' T120 files carry keyInputFilter instead of the CJC key and have no J3-open key, while
    ''' keyFilter holds the output filter. Any value that is not a number throws before setStato13
    ''' runs.
    ''' </summary>
    Private Sub loadCfgDaFileT120(ByVal f As String) 'load config from file ini
        Dim sensorVal As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keySensor, ""))
        Dim unitSensor As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyUnitSensor, ""))
        Dim nfili As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyNfili, ""))
        Dim offset As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyOffset, "")) 'signle con . per decimale
        Dim inizioS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyInizioScala, ""))
        Dim fineS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyFondoScala, ""))
        Dim Inp_flt As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyInputFilter, ""))
        Dim out0Inv As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutInv, ""))
        Dim out0OverR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutOver, ""))
        Dim out0FaultR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutFault, ""))
        Dim out_flt As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyFilter, ""))

        setStato13(sensorVal, unitSensor, inizioS, fineS, offset, Inp_flt, nfili)
        setStato14(out0Inv, out0OverR, out0FaultR, out_flt)

        setStato9(0, {0, 0}, "") 'caso 4-20 imposto corrente se 0 0-1V se 1 0.25-1.25
    End Sub
    ''' <summary>
    ''' Same key set as the T120 loader, applied through setStato16 and setStato17; the trailing 0
    ''' passed to setStato16 is fixed here, not read from the file.
    ''' </summary>
    Private Sub loadCfgDaFileK120(ByVal f As String) 'load config from file ini
        Dim sensorVal As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keySensor, ""))
        Dim unitSensor As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyUnitSensor, ""))
        Dim nfili As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyNfili, ""))
        Dim offset As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyOffset, "")) 'signle con . per decimale
        Dim inizioS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyInizioScala, ""))
        Dim fineS As Single = CSng(clsINI.INI_LEGGI(f, sezGenerale, keyFondoScala, ""))
        Dim Inp_flt As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyInputFilter, ""))

        Dim out0Inv As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutInv, ""))
        Dim out0OverR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutOver, ""))
        Dim out0FaultR As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyOutFault, ""))
        Dim out_flt As Integer = CInt(clsINI.INI_LEGGI(f, sezGenerale, keyFilter, ""))

        setStato16(sensorVal, unitSensor, inizioS, fineS, offset, Inp_flt, nfili, 0)
        setStato17(out0Inv, out0OverR, out0FaultR, out_flt)

        setStato9(0, {0, 0}, "") 'caso 4-20 imposto corrente se 0 0-1V se 1 0.25-1.25
    End Sub
    ''' <summary>
    ''' Writes the same fourteen keys that loadCfgDaFile reads, one INI_SCRIVI per key, all taken
    ''' from the main family's controls.
    ''' </summary>
    Private Sub saveCfgFile(ByVal f As String) 'save config to file ini
        ' The stored sensor value is the sensorsValue entry at the selected index, not the index
        ' itself, and loadCfgDaFile hands it unchanged to setStato10.
        clsINI.INI_SCRIVI(f, sezGenerale, keySensor, CStr(sensorsValue(Inpt_type.SelectedIndex)))
        clsINI.INI_SCRIVI(f, sezGenerale, keyUnitSensor, CStr(cmbTempUnit.SelectedIndex))
        ' The wire-count index is inverted before saving: index 1 is stored as 0, and every other
        ' index, including -1 when nothing is selected, is stored as 1. For example, index 0 gives
        ' 1 and index 2 gives 1.
        Dim nfili As Integer = cmbNfili.SelectedIndex
        If nfili = 1 Then
            nfili = 0
        Else
            nfili = 1
        End If
        clsINI.INI_SCRIVI(f, sezGenerale, keyNfili, CStr(nfili))
        ' Offset and scale limits are saved as the raw text of their boxes, so whatever the user
        ' typed is what CSng must parse on the next load.
        clsINI.INI_SCRIVI(f, sezGenerale, keyOffset, txtOffset.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyInizioScala, txtInizioScala.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyFondoScala, txtFondoScala.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyCJC, CStr(cmbCJC.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutInv, CStr(cmbOutInv.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutOver, CStr(cmbOutOver.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutFault, CStr(cmbOutFault.SelectedIndex))
        ' These two keys come from controls shared by all families; loadCfgDaFile reads
        ' keymAOut_on_fail back only when the firmware index stored under keyNewFw is not 0.
        clsINI.INI_SCRIVI(f, sezGenerale, keymAOut_on_fail, CStr(mAOut_on_fail.Value))
        clsINI.INI_SCRIVI(f, sezGenerale, keyNewFw, CStr(ComboBoxVersioneFW.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyFilter, CStr(cmbFilter.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyJ3open, CStr(cmbTestJ3open.SelectedIndex))
    End Sub
    Private Sub saveCfgFileK121(ByVal f As String) 'save config to file ini
        ' Stores the sensorsValueK121 entry for the selected type; unlike the other savers, the
        ' wire-count index is written as it is, without inversion.
        clsINI.INI_SCRIVI(f, sezGenerale, keySensor, CStr(sensorsValueK121(Inpt_typeK121.SelectedIndex)))
        clsINI.INI_SCRIVI(f, sezGenerale, keyUnitSensor, CStr(cmbTempUnitK121.SelectedIndex))
        Dim nfili As Integer = cmbNfiliK121.SelectedIndex
        clsINI.INI_SCRIVI(f, sezGenerale, keyNfili, CStr(nfili))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOffset, txtOffsetK121.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyInizioScala, txtInizioScalaK121.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyFondoScala, txtFondoScalaK121.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyCJC, CStr(cmbCJCK121.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutInv, CStr(cmbOutInvK121.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutOver, CStr(cmbOutOverK121.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutFault, CStr(cmbOutFaultK121.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyFilter, CStr(cmbFilterK121.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyJ3open, CStr(cmbTestJ3openK121.SelectedIndex))
        ' Written from the shared firmware and analog-fail controls; loadCfgDaFileK121 does not
        ' read either key.
        clsINI.INI_SCRIVI(f, sezGenerale, keyNewFw, CStr(ComboBoxVersioneFW.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keymAOut_on_fail, CStr(mAOut_on_fail.Value))
    End Sub

    ''' <summary>
    ''' T120 saves the sensor combo's index directly rather than a looked-up value. It stores the
    ''' input filter under keyInputFilter and the output filter under keyFilter, matching what
    ''' loadCfgDaFileT120 reads.
    ''' </summary>
    Private Sub saveCfgFileT120(ByVal f As String) 'save config to file ini
        clsINI.INI_SCRIVI(f, sezGenerale, keySensor, CStr(cmbSensoreT120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyUnitSensor, CStr(cmbUnitaMisuraT120.SelectedIndex))
        ' Same inversion as saveCfgFile: index 1 becomes 0 and any other index becomes 1.
        Dim nfili As Integer = cmbNfiliT120.SelectedIndex
        If nfili = 1 Then
            nfili = 0
        Else
            nfili = 1
        End If
        clsINI.INI_SCRIVI(f, sezGenerale, keyNfili, CStr(nfili))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOffset, txtOffsetT120.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyInizioScala, txtInizioScalaT120.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyFondoScala, txtFineScalaT120.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyInputFilter, CStr(cmbFiltroHzT120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutInv, CStr(cmbOutModeT120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutOver, CStr(cmbOutOverT120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutFault, CStr(cmbOutFaultT120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyFilter, CStr(cmbOutFilterT120.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Mirrors saveCfgFileT120 for the K120 controls, with the same keys and the same wire-count
    ''' inversion, so loadCfgDaFileK120 reads back what is written here.
    ''' </summary>
    Private Sub saveCfgFileK120(ByVal f As String) 'save config to file ini
        clsINI.INI_SCRIVI(f, sezGenerale, keySensor, CStr(cmbSensoreK120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyUnitSensor, CStr(cmbUnitaMisuraK120.SelectedIndex))
        Dim nfili As Integer = cmbNfiliK120.SelectedIndex
        If nfili = 1 Then
            nfili = 0
        Else
            nfili = 1
        End If

        clsINI.INI_SCRIVI(f, sezGenerale, keyNfili, CStr(nfili))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOffset, txtOffsetK120.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyInizioScala, txtInizioScalaK120.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyFondoScala, txtFineScalaK120.Text)
        clsINI.INI_SCRIVI(f, sezGenerale, keyInputFilter, CStr(cmbFiltroHzK120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutInv, CStr(cmbUscitaModoK120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutOver, CStr(cmbUscitaOverK120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyOutFault, CStr(cmbUscitaFaultK120.SelectedIndex))
        clsINI.INI_SCRIVI(f, sezGenerale, keyFilter, CStr(cmbUscitaFiltroK120.SelectedIndex))
    End Sub
#End Region

#Region "Modbus"
    ''' <summary>
    ''' Sends the main family's configuration: a register buffer from getDatiXmodbus, then a line
    ''' file and tags, then the final write to 0x1B. It returns True only when every step gets a
    ''' non-empty reply. sh controls whether success and Modbus errors are shown, and pBar1 goes to
    ''' 10, 20 and 50, then whatever downloadFile and downloadTAG set, and 100 at the end.
    ''' </summary>
    Public Function sendModbus(ByRef pBar1 As ProgressBar, Optional ByVal sh As Boolean = True) As Boolean
        Try
            ' Closing first lets the port be reopened with this method's settings even if an
            ' earlier run left it open: 9600 baud, no parity, 8 data bits, one stop bit and 500 as
            ' the timeout, with slave address 1 and 3 retries on the RTU side.
            If mCom.Serial_isOpen Then mCom.Serial_Close()
            mCom.Serial_Open(CStr(cmbModbusCom.SelectedItem), 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 500, IO.Ports.Handshake.None)
            mRtu.Modbus_setSerial(mCom)
            mRtu.nRetry = 3
            mRtu.Address = 1
            mRtu.Timeout = 500

            'leggo colonne xls
            Dim dati() As Integer = {}
            ' Each write below returns a byte array, and an empty array is treated as a failed
            ' write.
            Dim result() As Byte = {}


            ' Eight slots, 0 to 7: slots 0 to 6 go out in one write and slot 7 in a second one.
            ReDim dati(7) 'aggiornata memoria 0-7
            Dim fn As String = ""
            ' On a False return the error is shown even when sh is False, and the port is closed
            ' here directly rather than through endSendModbusErr.
            If Not getDatiXmodbus(dati, fn) Then
                visualizzaMsgErrore(My.Resources.ErroreIni)
                mCom.Serial_Close()
                sendModbus = False
                Exit Function
            End If

            ' A failure at this first write stops everything before any configuration register is
            ' touched.
            result = mRtu.Write_Single_Register(64, &HAAAA) 'set disable trip
            pBar1.Value = 10
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbus = False
                Exit Function
            End If
            System.Threading.Thread.Sleep(300)

            ' Registers 256 to 262 receive dati(0) to dati(6).
            result = mRtu.Write_Multiple_Register(256, 7, dati)
            pBar1.Value = 20
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbus = False
                Exit Function
            End If
            ' Slot 7 is copied into slot 0 before one register is written at 263 (256 + 7); from
            ' here on, dati(0) no longer holds its original value.
            dati(0) = dati(7)
            result = mRtu.Write_Multiple_Register(263, 1, dati)
            pBar1.Value = 50
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbus = False
                Exit Function
            End If

            ' fn comes from getDatiXmodbus; a failure here shows the file-specific message, which
            ' endSendModbusErrFile displays regardless of sh.
            If Not downloadFile(fn, pBar1) Then
                endSendModbusErrFile(Nothing, sh, fn)
                sendModbus = False
                Exit Function
            End If

            If Not downloadTAG(pBar1) Then
                endSendModbusErr(Nothing, sh)
                sendModbus = False
                Exit Function
            End If

            ' The one-second pause comes before the 0x8000 write to register 0x1B, the last step
            ' of every send method, reached only after all earlier writes succeeded.
            Thread.Sleep(1000)
            result = mRtu.Write_Single_Register(&H1B, &H8000)
            pBar1.Value = 100
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbus = False
                Exit Function
            End If
            ' The success path closes the port itself; every failure path closes it through
            ' endSendModbusErr, endSendModbusErrFile or the direct close after getDatiXmodbus.
            mCom.Serial_Close()
            If sh Then visualizzaMsg(My.Resources.sendOk)
            sendModbus = True
        Catch ex As Exception
            endSendModbusErr(Nothing, sh)
            sendModbus = False
        End Try
    End Function
    ''' <summary>
    ''' Same sequence as sendModbus but with 300 as the timeout and seven slots. All seven go to
    ''' registers 256 to 262 in one write, with no separate write to 263, and success shows the K121
    ''' message.
    ''' </summary>
    Public Function sendModbusK121(ByRef pBar1 As ProgressBar, Optional ByVal sh As Boolean = True) As Boolean
        Try
            If mCom.Serial_isOpen Then mCom.Serial_Close()
            mCom.Serial_Open(CStr(cmbModbusCom.SelectedItem), 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 300, IO.Ports.Handshake.None)
            mRtu.Modbus_setSerial(mCom)
            mRtu.nRetry = 3
            mRtu.Address = 1
            mRtu.Timeout = 300
            'leggo colonne xls
            Dim dati() As Integer = {}
            Dim result() As Byte = {}
            ReDim dati(6) 'aggiornata memoria 0-6
            Dim fn As String = ""
            If Not getDatiXmodbusK121(dati, fn) Then
                visualizzaMsgErrore(My.Resources.ErroreIni)
                mCom.Serial_Close()
                sendModbusK121 = False
                Exit Function
            End If

            result = mRtu.Write_Single_Register(64, &HAAAA) 'set disable trip
            pBar1.Value = 10
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusK121 = False
                Exit Function
            End If
            System.Threading.Thread.Sleep(300)

            ' The count of 7 matches the seven slots created by ReDim dati(6).
            result = mRtu.Write_Multiple_Register(256, 7, dati)

            pBar1.Value = 20
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusK121 = False
                Exit Function
            End If

            If Not downloadFile(fn, pBar1) Then
                endSendModbusErrFile(Nothing, sh, fn)
                sendModbusK121 = False
                Exit Function
            End If

            If Not downloadTAG(pBar1) Then
                endSendModbusErr(Nothing, sh)
                sendModbusK121 = False
                Exit Function
            End If

            Thread.Sleep(1000)
            result = mRtu.Write_Single_Register(&H1B, &H8000)
            pBar1.Value = 100
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusK121 = False
                Exit Function
            End If
            mCom.Serial_Close()
            If sh Then visualizzaMsg(My.Resources.sendOkK121)
            sendModbusK121 = True
        Catch ex As Exception
            endSendModbusErr(Nothing, sh)
            sendModbusK121 = False
        End Try
    End Function

    ''' <summary>
    ''' T120 and K120 skip the file and tag download. They write six registers at 0x25 (37 to 42),
    ''' then 0xCCCC to register 64, then the 0x1B write. Unlike the senders that use 256, the trip
    ''' register is written after the configuration block, not before.
    ''' </summary>
    Public Function sendModbusT120(ByRef pBar1 As ProgressBar, Optional ByVal sh As Boolean = True) As Boolean
        Try
            If mCom.Serial_isOpen Then mCom.Serial_Close()
            mCom.Serial_Open(CStr(cmbModbusCom.SelectedItem), 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 300, IO.Ports.Handshake.None)
            mRtu.Modbus_setSerial(mCom)
            mRtu.nRetry = 3
            mRtu.Address = 1
            mRtu.Timeout = 300
            'leggo colonne xls
            Dim dati() As Integer = {}
            Dim result() As Byte = {}
            ' ReDim dati(5) gives six slots, matching the count of 6 in the write below.
            ReDim dati(5)
            Dim fn As String = ""
            If Not getDatiXmodbusT120(dati, fn) Then
                visualizzaMsgErrore(My.Resources.ErroreIni)
                mCom.Serial_Close()
                sendModbusT120 = False
                Exit Function
            End If

            'set from address 0x25 lenght 6:
            result = mRtu.Write_Multiple_Register(&H25, 6, dati)

            pBar1.Value = 20
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusT120 = False
                Exit Function
            End If
            'scrivo 0xCCCC a registro hex40
            result = mRtu.Write_Single_Register(64, &HCCCC)  'Reset trip  
            pBar1.Value = 60
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusT120 = False
                Exit Function
            End If

            'resetta dispositivo
            System.Threading.Thread.Sleep(1000)
            result = mRtu.Write_Single_Register(&H1B, &H8000)
            pBar1.Value = 100
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusT120 = False
                Exit Function
            End If
            mCom.Serial_Close()
            If sh Then visualizzaMsg(My.Resources.sendOkT120)
            sendModbusT120 = True
        Catch ex As Exception
            endSendModbusErr(Nothing, sh)
            sendModbusT120 = False
        End Try
    End Function

    ''' <summary>
    ''' Follows sendModbusT120 step for step and differs only in the success messages.
    ''' </summary>
    Public Function sendModbusK120(ByRef pBar1 As ProgressBar, Optional ByVal sh As Boolean = True) As Boolean
        Try
            If mCom.Serial_isOpen Then mCom.Serial_Close()
            mCom.Serial_Open(CStr(cmbModbusCom.SelectedItem), 9600, IO.Ports.Parity.None, 8, IO.Ports.StopBits.One, 300, IO.Ports.Handshake.None)
            mRtu.Modbus_setSerial(mCom)
            mRtu.nRetry = 3
            mRtu.Address = 1
            mRtu.Timeout = 300
            'leggo colonne xls
            Dim dati() As Integer = {}
            Dim result() As Byte = {}
            ReDim dati(5)
            Dim fn As String = ""
            If Not getDatiXmodbusK120(dati, fn) Then
                visualizzaMsgErrore(My.Resources.ErroreIni)
                mCom.Serial_Close()
                sendModbusK120 = False
                Exit Function
            End If

            'set from address 0x25 lenght 6:
            result = mRtu.Write_Multiple_Register(&H25, 6, dati)

            pBar1.Value = 20
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusK120 = False
                Exit Function
            End If

            'scrivo 0xCCCC a registro hex40
            result = mRtu.Write_Single_Register(64, &HCCCC)  'Reset trip  
            pBar1.Value = 60
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusK120 = False
                Exit Function
            End If

            'resetta dispositivo
            System.Threading.Thread.Sleep(1000)
            result = mRtu.Write_Single_Register(&H1B, &H8000)
            pBar1.Value = 100
            If result.Length = 0 Then
                endSendModbusErr(Nothing, sh)
                sendModbusK120 = False
                Exit Function
            End If
            mCom.Serial_Close()
            If sh Then
                visualizzaMsg(My.Resources.sendOkK120)
                ' After the success message, a second warning appears when dip1 or dip2 holds a
                ' non-zero value; both appear only when sh is True.
                If dip1.value <> 0 Or dip2.value <> 0 Then
                    visualizzaMsg(My.Resources.avvertimentoSWk120RTD)
                End If
            End If
            sendModbusK120 = True
        Catch ex As Exception
            endSendModbusErr(Nothing, sh)
            sendModbusK120 = False
        End Try
    End Function

    ''' <summary>
    ''' Closes the port if it is still open and, only when sh is True, shows the send error for the
    ''' current device: 0 the general text, 1 T120, 2 K120 and any other value K121. The ex argument
    ''' does not affect the message, and every caller passes Nothing.
    ''' </summary>
    Private Sub endSendModbusErr(ByVal ex As Exception, ByVal sh As Boolean) 'messaggio in uscita errore
        If mCom.Serial_isOpen Then mCom.Serial_Close()
        If sh Then
            If device = 0 Then
                visualizzaMsgErrore(My.Resources.sendErr)
            ElseIf device = 1 Then
                visualizzaMsgErrore(My.Resources.sendErrT120)
            ElseIf device = 2 Then
                visualizzaMsgErrore(My.Resources.sendErrK120)
            Else
                visualizzaMsgErrore(My.Resources.sendErrK121)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shown whether sh is set or not. For device 0 and for any value other than 1 or 2, the file
    ''' name is appended to the message; for 1 and 2 the plain T120 or K120 error text is used.
    ''' </summary>
    Private Sub endSendModbusErrFile(ByVal ex As Exception, ByVal sh As Boolean, ByVal fn As String) 'messaggio in uscita errore file
        If mCom.Serial_isOpen Then mCom.Serial_Close()
        If device = 0 Then
            visualizzaMsgErrore(My.Resources.sendErrFileT121 & fn)
        ElseIf device = 1 Then
            visualizzaMsgErrore(My.Resources.sendErrT120)
        ElseIf device = 2 Then
            visualizzaMsgErrore(My.Resources.sendErrK120)
        Else
            visualizzaMsgErrore(My.Resources.sendErrFileK121 & fn)
        End If
    End Sub

    ''' <summary>
    ''' Sends a text file of address,data lines to the device in blocks starting at register 272.
    ''' The first text line is skipped, and each full block takes five lines and writes ten
    ''' registers, with address and data interleaved. When fewer than six lines remain from i, the
    ''' loop stops, and text line i alone is parsed as one hex value and written to the next
    ''' register.
    ''' </summary>
    Private Function downloadFile(ByVal nfile As String, ByRef pBar As ProgressBar) As Boolean
        Dim stringa() As String = {}
        Dim indicei As Integer
        Dim indicef As Integer
        Dim i As Integer
        Dim raddr As Integer = 272
        Dim result() As Byte = {}
        ' An unreadable file throws here; this function does not catch it, so it reaches the
        ' caller's Catch.
        stringa = File.ReadAllLines(nfile)
        i = 1 'salto la prima riga non utilizzata
        indicef = stringa.Length
        Dim nblock As Integer
        ' For a 12-line file (entries 0 to 11): i=1 sends entries 1 to 5 to registers 272 to 281,
        ' i=6 sends entries 6 to 10 to 282 to 291, then 11+5 is not below 12, so entry 11 goes
        ' alone to 292. With 10 lines, only entry 6 follows the single block, and entries 7 to 9
        ' are not sent.
        Do While (i < indicef)
            Dim dato() As Integer = {}
            ' Requiring six lines left, not five, keeps one entry for the single write after the
            ' loop. A file of one line or none leaves i at 1, past the end, and stringa(i) below
            ' throws.
            If i + 5 < indicef Then
                nblock = 5
            Else
                Exit Do
            End If
            ReDim dato(nblock * 2 - 1)
            For indicei = 0 To nblock - 1
                ' Maps progress into 20 to 100: at i=6 of 12 lines the bar shows 60, and on a
                ' 12-line file the first block starts at 27 (1/12*80+20 = 26.67, rounded by CInt).
                pBar.Value = CInt((i / indicef * 80 + 20)) 'scalo al 20-100%
                ' The address is the text before the first comma and the data is everything after
                ' it; a line without a comma makes IndexOf return -1, and Substring throws.
                Dim qaddr As String = stringa(i).Substring(0, stringa(i).IndexOf(","))
                Dim qdata As String = stringa(i).Substring(stringa(i).IndexOf(",") + 1)
                qaddr = qaddr.Trim
                qdata = qdata.Trim

                ' After trimming, the last character of each part is dropped before hex parsing,
                ' so a part of five characters keeps its first four, and a one-character part
                ' becomes empty and makes Integer.Parse throw.
                qaddr = qaddr.Substring(0, qaddr.Length - 1)
                qdata = qdata.Substring(0, qdata.Length - 1)
                dato(2 * indicei) = Integer.Parse(qaddr, NumberStyles.HexNumber)
                ' The address goes to the even slot and the data to the odd one, so the third line
                ' of a block fills dato(4) and dato(5).
                dato(2 * indicei + 1) = Integer.Parse(qdata, NumberStyles.HexNumber)
                i = i + 1
            Next
            ' A failed block returns False at once, and the blocks before it stay written on the
            ' device.
            result = mRtu.Write_Multiple_Register(raddr, dato.Length, dato)
            If result.Length = 0 Then
                Return False
            End If
            ' raddr grows by dato.Length, always 10, so blocks land back to back at 272, 282, 292
            ' and so on.
            raddr = raddr + dato.Length
        Loop
        ' The final entry is not split at a comma: the whole trimmed line, minus its last
        ' character, is parsed as one hex number.
        Dim qaddr2 As String = stringa(i).Trim
        qaddr2 = qaddr2.Substring(0, qaddr2.Length - 1)
        Dim dato2(0) As Integer
        dato2(0) = Integer.Parse(qaddr2, NumberStyles.HexNumber)
        result = mRtu.Write_Multiple_Register(raddr, 1, dato2)
        If result.Length = 0 Then
            Return False
        End If
        downloadFile = True

    End Function

#End Region
End Class
