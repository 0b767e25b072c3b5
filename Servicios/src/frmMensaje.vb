''' <summary>
''' Asks the user to confirm the question in lblMensaje; DialogResult is Yes or No.
''' </summary>
Public Class frmMensaje

End Class
