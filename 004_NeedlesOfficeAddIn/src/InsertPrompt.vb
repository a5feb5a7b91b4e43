''' <summary>
''' Shows a dialog that collects a prompt's text, data type, date format and option list, checks
''' them on OK and returns them through public fields. Callers read CancelInsert after the form
''' closes, and it becomes False only when every check passes. Changing the data type shows only the
''' controls that type uses. The date-format list loads from NDAddinModule the first time that box
''' is entered, so NDAddinModule must be set before then.
''' </summary>
Public Class InsertPrompt
    Friend Property NDAddinModule As AddinModule
    Public PromptText As String
    Public PromptData As String
    Public PromptDateFormat As String
    Public PromptList As String
    ''' <summary>
    ''' Starts as True so that closing by Cancel or the window's close box reports a cancel.
    ''' </summary>
    Public CancelInsert As Boolean = True

    Private Const DATA_TYPE_DATE As String = "Date"
    Private Const DATA_TYPE_SELECT As String = "Select"

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click

        If txtPrompt.Text = "" Then
            MsgBox("Please enter the prompt text.", , "Neos")
            txtPrompt.Select()
            Return

        End If

        If cmbDataType.Text = "" Then
            MsgBox("Please select a data type.", , "Neos")
            cmbDataType.Select()
            Return

        End If

        ' Only the Select type needs an option list, so other types skip this check.
        If cmbDataType.Text = DATA_TYPE_SELECT AndAlso txtSelectList.Text = "" Then
            MsgBox("Please enter a comma separated list of options.", , "Neos")
            txtSelectList.Select()
            Return

        End If

        PromptText = txtPrompt.Text
        PromptData = cmbDataType.Text
        PromptDateFormat = cmbDateFormat.Text
        ' Non-Select types get an empty list, so text left over from an earlier Select choice is
        ' not returned.
        PromptList = IIf(cmbDataType.Text = DATA_TYPE_SELECT, txtSelectList.Text, "")
        CancelInsert = False
        Me.Close()


    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub cmbDataType_SelectedItemChanged(sender As System.Object, e As System.EventArgs) Handles cmbDataType.SelectedItemChanged

        Dim bolDateFormatVisible As Boolean
        Dim bolSelectListVisible As Boolean

        bolSelectListVisible = (cmbDataType.Text = DATA_TYPE_SELECT)

        lblSelectList.Visible = bolSelectListVisible
        txtSelectList.Visible = bolSelectListVisible

        bolDateFormatVisible = (cmbDataType.Text = DATA_TYPE_DATE)

        lblDateFormat.Visible = bolDateFormatVisible
        cmbDateFormat.Visible = bolDateFormatVisible

    End Sub

    Private Sub cmbDateFormat_Enter(sender As System.Object, e As EventArgs) Handles cmbDateFormat.Enter

        ' The source is bound only on the first entry, so entering the box again keeps the current
        ' selection.
        If cmbDateFormat.DataSource Is Nothing Then
            cmbDateFormat.DataSource = NDAddinModule.GetDateFormats()
            cmbDateFormat.DisplayMember = "DateFormat"

        End If

    End Sub

End Class
