''' <summary>
''' The task pane's insert panel: a grid of the tags (or, for InsertList, the lists) and the
''' buttons that put them into the Word document. A tag goes in as {tag} or, for a date,
''' {tag|date format}; a prompt as {?prompt text|data type|date format|select list}.
''' </summary>
Public Class InsertTag
    Friend Property NDAddinModule As AddinModule
    Public Property DisableGridAndButtonsOnFirstLoad As Boolean
    Public Property InTemplateWizard As Boolean
    Public Property TaskPaneValue As TaskPane.TaskPaneType

    Private Const DATA_TYPE_DATE As String = "Date"

    Private Sub InsertTag_Load(sender As Object, e As EventArgs) Handles Me.Load
        grdTags.Enabled = Not DisableGridAndButtonsOnFirstLoad
        btnInsert.Enabled = grdTags.Enabled
        btnPrompt.Enabled = grdTags.Enabled
    End Sub

    Public Sub FormatByTaskPaneType(PaneType As TaskPane.TaskPaneType)
        grdTags.DataSource = AddinModule.GetAddinData().Tables(If(PaneType = TaskPane.TaskPaneType.InsertList, "Lists", "Tags"))
    End Sub

    Private Sub btnInsert_Click(sender As Object, e As EventArgs) Handles btnInsert.Click
        If grdTags.CurrentRow Is Nothing Then Return
        Dim rowTag As DataRowView = grdTags.CurrentRow.DataBoundItem
        Dim strTag As String = rowTag("Tag")

        If rowTag("DataType") = DATA_TYPE_DATE Then
            Using dlgDateFormat As New DateFormat
                dlgDateFormat.NDAddinModule = NDAddinModule
                CType(ParentForm, TaskPane).ScaleForm(dlgDateFormat)
                dlgDateFormat.ShowDialog()
                If dlgDateFormat.CancelInsert Then Return
                strTag &= "|" & dlgDateFormat.PromptDateFormat
            End Using
        End If

        NDAddinModule.WordApp.Selection.TypeText("{" & strTag & "}")
    End Sub

    Private Sub btnPrompt_Click(sender As Object, e As EventArgs) Handles btnPrompt.Click
        Using dlgPrompt As New InsertPrompt
            dlgPrompt.NDAddinModule = NDAddinModule
            CType(ParentForm, TaskPane).ScaleForm(dlgPrompt)
            dlgPrompt.ShowDialog()
            If Not dlgPrompt.CancelInsert Then
                NDAddinModule.WordApp.Selection.TypeText("{?" & Join({dlgPrompt.PromptText, dlgPrompt.PromptData, dlgPrompt.PromptDateFormat, dlgPrompt.PromptList}, "|") & "}")
            End If
        End Using
    End Sub
End Class
