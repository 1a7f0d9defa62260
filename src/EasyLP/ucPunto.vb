''' <summary>
''' A user control that shows one point's x, y and segment number in three labels, each number
''' formatted to its own count of decimals. A click on the control or any of its labels raises
''' selezionato with x, so a container can react to the chosen point. selectPunto paints all the
''' labels red or the segment's colour, and get_selectPunto reads that state back. CompareTo orders
''' points by x alone.
''' </summary>
Public Class ucPunto
    Implements IComparable
    Public x, y As Single
    Public ncifrex, ncifrey As Integer
    Public seg As Integer
    Public Event selezionato(x As Single)
    ''' <summary>
    ''' seg is used as a 1-based index into this array: seg 1 gives LightCoral and seg 4 gives
    ''' LightSalmon, while any other value makes selectPunto throw.
    ''' </summary>
    Public segColor() As Color = {Color.LightCoral, Color.LightCyan, Color.LightGreen, Color.LightSalmon}
    Public Sub New(xx As Single, yy As Single, ncx As Integer, ncy As Integer, ss As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        AddHandler Me.lblX.MouseClick, AddressOf Me.ucPunto_MouseClick
        ' Clicks on a label go to the label, not the control, so they are routed to the same
        ' handler.
        AddHandler Me.lblY.MouseClick, AddressOf Me.ucPunto_MouseClick
        AddHandler Me.lblseg.MouseClick, AddressOf Me.ucPunto_MouseClick
        Me.x = xx
        Me.y = yy
        Me.ncifrex = ncx
        Me.ncifrey = ncy
        Me.seg = ss
        Dim ss1 As String
        ' With ncifrex = 2 this builds "{0:f2}", so an x of 3.14159 shows as "3.14".
        ss1 = String.Format("f{0}", Me.ncifrex)
        ss1 = "{0:" & ss1 & "}"
        lblX.Text = String.Format(ss1, Me.x)
        ss1 = String.Format("f{0}", Me.ncifrey)
        ss1 = "{0:" & ss1 & "}"
        lblY.Text = String.Format(ss1, Me.y)
        lblseg.Text = String.Format("{0}", Me.seg)
        ' seg must already be set here, because the labels take their first colour from it.
        selectPunto(False)
    End Sub
    Public Function CompareTo(obj As Object) As Integer Implements IComparable.CompareTo
        If TypeOf obj Is ucPunto Then
            Dim p2 As ucPunto = CType(obj, ucPunto)
            If Me.x < p2.x Then Return -1
            If Me.x > p2.x Then Return 1
            ' Equal x gives 0 and y is ignored, so sorting keeps no particular order between
            ' points that share an x.
            Return 0
        End If
        Throw New ArgumentException("object is not ucPunto")
    End Function
    Public Sub selectPunto(b As Boolean)
        If b Then
            lblX.BackColor = Color.Red
            lblY.BackColor = Color.Red
            lblseg.BackColor = Color.Red
        Else
            Dim col As Color = segColor(Me.seg - 1)
            lblX.BackColor = col
            lblY.BackColor = col
            lblseg.BackColor = col
        End If
    End Sub
    Public Function get_selectPunto() As Boolean
        ' Selection is not stored in a field; it is read back from lblX's colour.
        If lblX.BackColor = Color.Red Then
            Return True
        End If
        Return False
    End Function
    Public Function getFormatX() As String
        Dim s As String
        s = String.Format("f{0}", Me.ncifrex)
        s = "{0:" & s & "}"
        Return s
    End Function
    Public Function getFormatY() As String
        Dim s As String
        s = String.Format("f{0}", Me.ncifrey)
        s = "{0:" & s & "}"
        Return s
    End Function
    Public Function getStrX() As String
        Return String.Format(Me.getFormatX(), Me.x)
    End Function
    Public Function getStrY() As String
        Return String.Format(Me.getFormatY(), Me.y)
    End Function
    Private Sub ucPunto_MouseClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseClick
        RaiseEvent selezionato(Me.x)
    End Sub
End Class
