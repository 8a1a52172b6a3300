<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAfrPoor
    Inherits Form

    Friend WithEvents Tsp As New ToolStrip With {.Name = "Tsp"}
    Friend WithEvents Dgv_AFR_Poor As New DataGridView With {.Name = "Dgv_AFR_Poor"}

    Private Sub InitializeComponent()
        Text = "AFR Poor"
        ClientSize = New Size(1600, 330)
        Controls.AddRange({Dgv_AFR_Poor, Tsp})
    End Sub

End Class
