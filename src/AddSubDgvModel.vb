''' <summary>
''' Adds the number typed in the main form's input box to every selected numeric cell of a visible
''' grid, or subtracts it, and writes each result back through proDgvMov. The amount is either fixed
''' or a percentage of each cell's own value, and each result is rounded to two decimals.
''' </summary>
Module AddSubDgvModel
    Public Sub proAddSub(ByVal Obj As DataGridView, ByVal Add_Sub As Boolean)
        Dim txtInput As Single
        Dim value As Single, Sub_Add As Single
        Dim unit As Single

        If Obj.Visible = False Then Exit Sub
        With FrmMain
            If IsNumeric(FrmMain.txtInput.Text) = False Then Exit Sub

            txtInput = .txtInput.Text

        End With

        Dim i As Integer, j As Integer

        For j = 0 To Obj.RowCount - 1

            ' Column 0 holds row labels, so only data columns from 1 onward are changed.
            For i = 1 To Obj.ColumnCount - 1

                If Obj(i, j).Selected = True Then
                    If IsNumeric(Obj(i, j).Value) Then
                        value = Obj(i, j).Value
                        ' Unit index 0 uses the input as it is. Any other index takes that percent
                        ' of the cell, so a value of 20 with input 5 gives 21 when adding, not 25.
                        If FrmMain.cboUnit.SelectedIndex = 0 Then
                            unit = txtInput
                        Else
                            unit = value / 100 * txtInput
                        End If

                        If Add_Sub Then
                            Sub_Add = Math.Round(value + unit, 2)
                        Else
                            Sub_Add = Math.Round(value - unit, 2)
                        End If
                        proDgvMov(Obj, i, j, Sub_Add)
                    End If
                End If
            Next

        Next

    End Sub

    Public Sub proDgvMov(ByVal Obj As DataGridView, ByVal i As Integer, ByVal j As Integer, ByVal value As Single)
        Obj(i, j).Value = value
    End Sub

End Module
