Partial Class frmMensaje
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblMensaje As System.Windows.Forms.Label
    Friend WithEvents cmdSi As System.Windows.Forms.Button
    Friend WithEvents cmdNo As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblMensaje = New System.Windows.Forms.Label
        Me.cmdSi = New System.Windows.Forms.Button
        Me.cmdNo = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMensaje
        '
        Me.lblMensaje.Location = New System.Drawing.Point(12, 12)
        Me.lblMensaje.Name = "lblMensaje"
        Me.lblMensaje.Size = New System.Drawing.Size(296, 48)
        Me.lblMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdSi
        '
        Me.cmdSi.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.cmdSi.Location = New System.Drawing.Point(72, 70)
        Me.cmdSi.Name = "cmdSi"
        Me.cmdSi.Size = New System.Drawing.Size(80, 26)
        Me.cmdSi.TabIndex = 0
        Me.cmdSi.Text = "&Si"
        '
        'cmdNo
        '
        Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cmdNo.Location = New System.Drawing.Point(168, 70)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(80, 26)
        Me.cmdNo.TabIndex = 1
        Me.cmdNo.Text = "&No"
        '
        'frmMensaje
        '
        Me.AcceptButton = Me.cmdSi
        Me.CancelButton = Me.cmdNo
        Me.ClientSize = New System.Drawing.Size(320, 108)
        Me.Controls.Add(Me.lblMensaje)
        Me.Controls.Add(Me.cmdSi)
        Me.Controls.Add(Me.cmdNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMensaje"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Confirmar"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
