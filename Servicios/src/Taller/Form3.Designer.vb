Namespace Global.Taller
    Partial Class Form3
        Inherits System.Windows.Forms.Form

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        Private components As System.ComponentModel.IContainer

        Friend WithEvents Label1 As System.Windows.Forms.Label
        Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
        Friend WithEvents Label3 As System.Windows.Forms.Label
        Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
        Friend WithEvents Label4 As System.Windows.Forms.Label
        Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
        Friend WithEvents Label5 As System.Windows.Forms.Label
        Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
        Friend WithEvents Label6 As System.Windows.Forms.Label
        Friend WithEvents TextBox6 As System.Windows.Forms.TextBox

        <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
            Me.Label1 = New System.Windows.Forms.Label
            Me.TextBox1 = New System.Windows.Forms.TextBox
            Me.Label3 = New System.Windows.Forms.Label
            Me.TextBox3 = New System.Windows.Forms.TextBox
            Me.Label4 = New System.Windows.Forms.Label
            Me.TextBox4 = New System.Windows.Forms.TextBox
            Me.Label5 = New System.Windows.Forms.Label
            Me.TextBox5 = New System.Windows.Forms.TextBox
            Me.Label6 = New System.Windows.Forms.Label
            Me.TextBox6 = New System.Windows.Forms.TextBox
            Me.SuspendLayout()
            Dim etiquetas() As System.Windows.Forms.Label = {Me.Label1, Me.Label3, Me.Label4, Me.Label5, Me.Label6}
            Dim textos() As String = {"Clave", "Marca", "Submarca", "Modelo", "N. economico"}
            Dim cajas() As System.Windows.Forms.TextBox = {Me.TextBox1, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox6}
            For i As Integer = 0 To cajas.Length - 1
                etiquetas(i).Location = New System.Drawing.Point(16, 19 + i * 28)
                etiquetas(i).Size = New System.Drawing.Size(96, 16)
                etiquetas(i).Text = textos(i)
                cajas(i).Location = New System.Drawing.Point(120, 16 + i * 28)
                cajas(i).Size = New System.Drawing.Size(200, 20)
                cajas(i).TabIndex = i
                Me.Controls.Add(etiquetas(i))
                Me.Controls.Add(cajas(i))
            Next
            Me.Label1.Name = "Label1"
            Me.TextBox1.Name = "TextBox1"
            Me.Label3.Name = "Label3"
            Me.TextBox3.Name = "TextBox3"
            Me.Label4.Name = "Label4"
            Me.TextBox4.Name = "TextBox4"
            Me.Label5.Name = "Label5"
            Me.TextBox5.Name = "TextBox5"
            Me.Label6.Name = "Label6"
            Me.TextBox6.Name = "TextBox6"
            Me.ClientSize = New System.Drawing.Size(340, 160)
            Me.Name = "Form3"
            Me.Text = "Form3"
            Me.ResumeLayout(False)
        End Sub

        Public Sub New()
            MyBase.New()
            InitializeComponent()
        End Sub
    End Class
End Namespace
