Imports Controlli

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormProceduraGuidata
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The DesignerGenerated attribute has two effects. If the class declares no constructor, the
    ''' Visual Basic compiler supplies one that calls InitializeComponent; a hand-written Sub New
    ''' has to call it itself. The Windows Forms designer also rewrites the WithEvents control list
    ''' below whenever the form is saved in it, so hand edits to those declarations can be lost.
    ''' inifile is Public, so code anywhere can replace it, and it is Nothing until something
    ''' assigns it.
    ''' </summary>
    Public inifile As String
    ''' <summary>
    ''' mCom and mRtu are Nothing until assigned. Any member access on either before that throws
    ''' NullReferenceException, so every use has to come after their creation.
    ''' </summary>
    Private mCom As clsSeriale
    Private mRtu As clsModbus
    ''' <summary>
    ''' tabs, ricautComs, sensorsValue, sensorsValueK121 and snc are declared without bounds, so
    ''' each is Nothing rather than an empty array until ReDim or assignment. Reading Length or
    ''' looping with For Each before then throws, and UBound or LBound on them throws as well.
    ''' </summary>
    Private tabs() As TabPage
    ''' <summary>
    ''' Integer fields here start at 0, and offline starts at False. Code that reads one before its
    ''' first assignment sees 0 or False as if it were a real value, with no way to tell "never set"
    ''' from "set to zero".
    ''' </summary>
    Private stato As Integer
    Private ricautComs() As String
    Private sezMain As String
    Private keyModel As String
    Private wkdir As String

    Private offline As Boolean
    ''' <summary>
    ''' outpVal is a Double and starts at 0.0 until assigned.
    ''' </summary>
    Private outpVal As Double
    Private cult As String
    Private sensorsValue() As Integer
    Private sensorsValueK121() As Integer

    ''' <summary>
    ''' In VB.NET, "fw, newfw As Integer" makes both variables Integer, not only the last one. The
    ''' same holds for lastunit and lastunitK121.
    ''' </summary>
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
    Friend WithEvents cmbOutFilterT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents cmbOutFaultT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents cmbOutOverT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents cmbOutModeT120 As System.Windows.Forms.ComboBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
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
    Friend WithEvents pBarT120 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblFiltroTT120 As System.Windows.Forms.Label
    Friend WithEvents lblUscitaTT120 As System.Windows.Forms.Label
    Friend WithEvents lblNfiliTT120 As System.Windows.Forms.Label
    Friend WithEvents lblFineScalaTT120 As System.Windows.Forms.Label
    Friend WithEvents lblInizioScalaTT120 As System.Windows.Forms.Label
    Friend WithEvents lblSensoreTT120 As System.Windows.Forms.Label
    Friend WithEvents cmbUnitaMisuraTT120 As System.Windows.Forms.ComboBox
    Friend WithEvents pnlTT120 As System.Windows.Forms.Panel
    Friend WithEvents lblAutManTT120 As System.Windows.Forms.Label
    Friend WithEvents btnAutManTT120 As System.Windows.Forms.Button
    Friend WithEvents txtUscitaPercTT120 As System.Windows.Forms.TextBox
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents txtUscitamATT120 As System.Windows.Forms.TextBox
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
End Class
