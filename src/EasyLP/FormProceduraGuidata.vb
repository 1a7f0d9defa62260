Imports Controlli

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormProceduraGuidata
    Inherits System.Windows.Forms.Form

    Public inifile As String
    ''' <summary>
    ''' Serial link used by mRtu, which takes its clsSeriale through Modbus_setSerial; the tests
    ''' reach the device only through the port chosen in cmbModbusCom.
    ''' </summary>
    Private mCom As clsSeriale
    Private mRtu As clsModbus
    ''' <summary>
    ''' The tests read these pages by reflection and treat entries 10, 13, 16 and 19, each with the
    ''' page after it, as the two configuration pages of T121, T120, K120 and K121. These are the
    ''' same numbers stato takes there, so reordering the pages breaks both.
    ''' </summary>
    Private tabs() As TabPage
    ''' <summary>
    ''' Step of the guided procedure, as the tests expect it: 2 after a failed search, 3 after a
    ''' successful one and 4 in offline mode. For T121/T120/K120/K121 it is 10/13/16/19 on reaching
    ''' the configuration pages and 12/15/18/21 on the test page.
    ''' </summary>
    Private stato As Integer
    Private ricautComs() As String
    Private sezMain As String
    Private keyModel As String
    Private wkdir As String

    ''' <summary>
    ''' Set by the offline button, where sends must refuse with the serveDispositivo text. A later
    ''' automatic search from the connection page is expected to clear it and move stato to 3.
    ''' </summary>
    Private offline As Boolean
    Private outpVal As Double
    Private cult As String
    Private sensorsValue() As Integer
    Private sensorsValueK121() As Integer

    Private fw, newfw As Integer
    Private fw_old_connect As Integer
    Private oldts As Integer
    Private rtdohm As Integer
    Private snc() As Integer
    Private lastunit, lastunitK121 As Integer

    Private device As Integer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents ComboBox7 As System.Windows.Forms.ComboBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents ComboBox8 As System.Windows.Forms.ComboBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents ComboBox9 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox10 As System.Windows.Forms.ComboBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents ComboBox12 As System.Windows.Forms.ComboBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents ComboBox14 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox15 As System.Windows.Forms.ComboBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    ''' <summary>
    ''' Its selection is expected to survive a send to the device followed by a reread with
    ''' btnModCfg, like the sensor, offset and scale-start fields.
    ''' </summary>
    Friend WithEvents cmbOutFilterT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents cmbOutFaultT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents cmbOutOverT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents cmbOutModeT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    ''' <summary>
    ''' Status-word lamp: the tests expect bit n of the word to light pnlFlag n of this model in
    ''' lime and bit 0 to light pnlFlagInternoT120. The lamp of any bit now clear must go back to
    ''' dim gray, and for T120 the bits stop at 12.
    ''' </summary>
    Friend WithEvents pnlFlag8T120 As System.Windows.Forms.Panel
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents pnlFlag3T120 As System.Windows.Forms.Panel
    Friend WithEvents Label133 As System.Windows.Forms.Label
    Friend WithEvents pnlFlagInternoT120 As System.Windows.Forms.Panel
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents Label136 As System.Windows.Forms.Label
    Friend WithEvents pnlFlag10T120 As System.Windows.Forms.Panel
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents pnlFlag11T120 As System.Windows.Forms.Panel
    Friend WithEvents pnlFlag12T120 As System.Windows.Forms.Panel
    Friend WithEvents pnlFlag9T120 As System.Windows.Forms.Panel
    Friend WithEvents Label138 As System.Windows.Forms.Label
    ''' <summary>
    ''' The tests expect a 150 % output reading to leave this bar at 100.
    ''' </summary>
    Friend WithEvents pBarT120 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFiltroTT120 As System.Windows.Forms.Label
    Friend WithEvents lblUscitaTT120 As System.Windows.Forms.Label
    Friend WithEvents lblNfiliTT120 As System.Windows.Forms.Label
    Friend WithEvents lblFineScalaTT120 As System.Windows.Forms.Label
    Friend WithEvents lblInizioScalaTT120 As System.Windows.Forms.Label
    ''' <summary>
    ''' Names the configured sensor on the test page; a fresh configuration shows Pt100.
    ''' </summary>
    Friend WithEvents lblSensoreTT120 As System.Windows.Forms.Label
    Friend WithEvents cmbUnitaMisuraTT120 As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTT120 As System.Windows.Forms.Panel
    Friend WithEvents lblAutManTT120 As System.Windows.Forms.Label
    ''' <summary>
    ''' Clicked with a value in txtUscitamATT120, it switches to manual output. The tests expect
    ''' holding register 13 set to 1, the typed value written across registers 14 and 15, and
    ''' lblAutManTT120 showing the uscitaManuale text. Leaving through btnHome must stop the page
    ''' timer and put register 13 back to 0.
    ''' </summary>
    Friend WithEvents btnAutManTT120 As System.Windows.Forms.Button
    ''' <summary>
    ''' Shows the output percentage with one decimal, while the mA and measure boxes use two.
    ''' </summary>
    Friend WithEvents txtUscitaPercTT120 As System.Windows.Forms.TextBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents txtUscitamATT120 As System.Windows.Forms.TextBox
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
End Class
