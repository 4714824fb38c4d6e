''' <summary>
''' Header band placed at the top of the full-screen forms: a coloured strip with the program's title.
''' </summary>
Public Class Topo
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        Dim titulo As New System.Windows.Forms.Label
        titulo.Dock = System.Windows.Forms.DockStyle.Fill
        titulo.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold)
        titulo.ForeColor = System.Drawing.Color.White
        titulo.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        titulo.Text = "PEP - Prontuário Eletrônico do Paciente"
        titulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BackColor = System.Drawing.Color.FromArgb(51, 153, 102)
        Me.Controls.Add(titulo)
    End Sub

End Class
