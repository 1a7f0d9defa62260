<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLinearizzazione
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLinearizzazione))
        Me.lblColX = New System.Windows.Forms.Label()
        Me.lblColY = New System.Windows.Forms.Label()
        Me.lblColSeg = New System.Windows.Forms.Label()
        Me.flpPunti = New System.Windows.Forms.FlowLayoutPanel()
        Me.numX = New System.Windows.Forms.NumericUpDown()
        Me.numY = New System.Windows.Forms.NumericUpDown()
        Me.numSeg = New System.Windows.Forms.NumericUpDown()
        Me.btnAggiungi = New System.Windows.Forms.Button()
        Me.btnRimuovi = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnAnnulla = New System.Windows.Forms.Button()
        CType(Me.numX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numSeg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblColX
        '
        Me.lblColX.Location = New System.Drawing.Point(9, 8)
        Me.lblColX.Name = "lblColX"
        Me.lblColX.Size = New System.Drawing.Size(90, 16)
        Me.lblColX.TabIndex = 0
        Me.lblColX.Text = "X"
        Me.lblColX.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColY
        '
        Me.lblColY.Location = New System.Drawing.Point(98, 8)
        Me.lblColY.Name = "lblColY"
        Me.lblColY.Size = New System.Drawing.Size(90, 16)
        Me.lblColY.TabIndex = 1
        Me.lblColY.Text = "Y"
        Me.lblColY.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColSeg
        '
        Me.lblColSeg.Location = New System.Drawing.Point(184, 8)
        Me.lblColSeg.Name = "lblColSeg"
        Me.lblColSeg.Size = New System.Drawing.Size(40, 16)
        Me.lblColSeg.TabIndex = 2
        Me.lblColSeg.Text = "Seg."
        '
        'flpPunti
        '
        Me.flpPunti.AutoScroll = True
        Me.flpPunti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flpPunti.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flpPunti.Location = New System.Drawing.Point(6, 26)
        Me.flpPunti.Name = "flpPunti"
        Me.flpPunti.Size = New System.Drawing.Size(236, 250)
        Me.flpPunti.TabIndex = 3
        Me.flpPunti.WrapContents = False
        '
        'numX
        '
        Me.numX.Location = New System.Drawing.Point(6, 284)
        Me.numX.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numX.Name = "numX"
        Me.numX.Size = New System.Drawing.Size(90, 20)
        Me.numX.TabIndex = 4
        '
        'numY
        '
        Me.numY.Location = New System.Drawing.Point(98, 284)
        Me.numY.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numY.Name = "numY"
        Me.numY.Size = New System.Drawing.Size(90, 20)
        Me.numY.TabIndex = 5
        '
        'numSeg
        '
        Me.numSeg.Location = New System.Drawing.Point(190, 284)
        Me.numSeg.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numSeg.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numSeg.Name = "numSeg"
        Me.numSeg.Size = New System.Drawing.Size(52, 20)
        Me.numSeg.TabIndex = 6
        Me.numSeg.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnAggiungi
        '
        resources.ApplyResources(Me.btnAggiungi, "btnAggiungi")
        Me.btnAggiungi.Location = New System.Drawing.Point(6, 312)
        Me.btnAggiungi.Name = "btnAggiungi"
        Me.btnAggiungi.Size = New System.Drawing.Size(115, 28)
        Me.btnAggiungi.TabIndex = 7
        Me.btnAggiungi.UseVisualStyleBackColor = True
        '
        'btnRimuovi
        '
        resources.ApplyResources(Me.btnRimuovi, "btnRimuovi")
        Me.btnRimuovi.Location = New System.Drawing.Point(127, 312)
        Me.btnRimuovi.Name = "btnRimuovi"
        Me.btnRimuovi.Size = New System.Drawing.Size(115, 28)
        Me.btnRimuovi.TabIndex = 8
        Me.btnRimuovi.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(6, 352)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(115, 28)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnAnnulla
        '
        resources.ApplyResources(Me.btnAnnulla, "btnAnnulla")
        Me.btnAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAnnulla.Location = New System.Drawing.Point(127, 352)
        Me.btnAnnulla.Name = "btnAnnulla"
        Me.btnAnnulla.Size = New System.Drawing.Size(115, 28)
        Me.btnAnnulla.TabIndex = 10
        Me.btnAnnulla.UseVisualStyleBackColor = True
        '
        'frmLinearizzazione
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnAnnulla
        Me.ClientSize = New System.Drawing.Size(248, 388)
        Me.Controls.Add(Me.btnAnnulla)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnRimuovi)
        Me.Controls.Add(Me.btnAggiungi)
        Me.Controls.Add(Me.numSeg)
        Me.Controls.Add(Me.numY)
        Me.Controls.Add(Me.numX)
        Me.Controls.Add(Me.flpPunti)
        Me.Controls.Add(Me.lblColSeg)
        Me.Controls.Add(Me.lblColY)
        Me.Controls.Add(Me.lblColX)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLinearizzazione"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.numX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numSeg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblColX As Label
    Friend WithEvents lblColY As Label
    Friend WithEvents lblColSeg As Label
    Friend WithEvents flpPunti As FlowLayoutPanel
    Friend WithEvents numX As NumericUpDown
    Friend WithEvents numY As NumericUpDown
    Friend WithEvents numSeg As NumericUpDown
    Friend WithEvents btnAggiungi As Button
    Friend WithEvents btnRimuovi As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnAnnulla As Button
End Class
