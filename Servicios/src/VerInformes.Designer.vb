Partial Class VerInformes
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

    Friend WithEvents MyCrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MyCrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.SuspendLayout()
        '
        'MyCrystalReportViewer1
        '
        Me.MyCrystalReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyCrystalReportViewer1.Name = "MyCrystalReportViewer1"
        '
        'VerInformes
        '
        Me.ClientSize = New System.Drawing.Size(800, 560)
        Me.Controls.Add(Me.MyCrystalReportViewer1)
        Me.Name = "VerInformes"
        Me.Text = "Informes"
        Me.ResumeLayout(False)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
