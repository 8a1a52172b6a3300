<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAfrRecord
    Inherits Form

    Friend WithEvents Tsp As New ToolStrip With {.Name = "Tsp"}
    Friend WithEvents Dgv_AFR_Record As New DataGridView With {.Name = "Dgv_AFR_Record"}

    Private Sub InitializeComponent()
        Text = "AFR Record"
        ClientSize = New Size(1600, 330)
        Controls.AddRange({Dgv_AFR_Record, Tsp})
    End Sub

End Class
