Imports NeedlesOfficeAddIn

' Does the host's part, as Word with Add-in Express would: loads the add-in with a Word document,
' opens the task pane of the type named by the argument (InsertTag when none), as a click on
' the add-in's ribbon button would, and when the pane is closed prints the document's text.
'   NeedlesOfficeAddInHost [InsertTag|InsertList|InsertData|TemplateWizard]
Module Program
    Sub Main(ByVal args As String())
        Dim Word As New Microsoft.Office.Interop.Word.Application
        Dim AddIn As New AddinModule With {.HostApplication = Word}
        Dim PaneType As TaskPane.TaskPaneType = TaskPane.TaskPaneType.InsertTag
        If args.Length > 0 Then PaneType = [Enum].Parse(GetType(TaskPane.TaskPaneType), args(0), True)

        Windows.Forms.Application.Run(AddIn.ShowTaskPane(PaneType))
        Console.WriteLine(Word.ActiveDocument.Content.Text)
    End Sub
End Module
