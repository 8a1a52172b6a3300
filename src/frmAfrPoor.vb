Public Class frmAfrPoor

    ''' <summary>
    ''' Closing hides the window, so that it opens again with the table that the start built.
    ''' </summary>
    Private Sub frmAfrPoor_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Hide()
    End Sub

End Class
