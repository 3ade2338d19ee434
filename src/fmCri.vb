Public Class fmCri

    ''' <summary>
    ''' Index 0 of iCriteria is the title; each criterion has its label at an odd index and its
    ''' value at the next even one, 29 in all.
    ''' </summary>
    Private Sub fmCri_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = iCriteria(0)
        DataGridView1.Rows.Clear()
        For k As Integer = 1 To 57 Step 2
            DataGridView1.Rows.Add(iCriteria(k), iCriteria(k + 1))
        Next
    End Sub

    ''' <summary>
    ''' The edited values go into iCriteria, where the analysis reads them and from where Main
    ''' writes Criteria.ini when it closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DataGridView1.EndEdit()
        For r As Integer = 0 To 28
            iCriteria(2 * r + 2) = CStr(DataGridView1.Rows(r).Cells(1).Value)
        Next
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
