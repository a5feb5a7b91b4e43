''' <summary>
''' Dialog that asks for a date format: OK copies the combo box text into PromptDateFormat and
''' clears CancelInsert, while Cancel or closing leaves CancelInsert True. The list loads from
''' NDAddinModule.GetDateFormats the first time the combo box gets focus, so NDAddinModule must be
''' set first, and it then selects the second entry.
''' </summary>
Public Class DateFormat

    Public PromptDateFormat As String
    Public CancelInsert As Boolean = True

    Friend Property NDAddinModule As AddinModule

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        PromptDateFormat = cmbDateFormat.Text
        CancelInsert = False
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cmbDateFormat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDateFormat.Enter
        If cmbDateFormat.DataSource Is Nothing Then
            cmbDateFormat.DataSource = NDAddinModule.GetDateFormats()
            cmbDateFormat.DisplayMember = "DateFormat"
            cmbDateFormat.SelectedIndex = 1
        End If
    End Sub
End Class
