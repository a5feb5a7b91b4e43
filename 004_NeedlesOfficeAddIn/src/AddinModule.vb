' The add-in's module: the class the host creates when Word loads the add-in.
Public Class AddinModule
    Inherits AddinExpress.MSO.ADXAddinModule

    Friend ReadOnly Property WordApp As Microsoft.Office.Interop.Word.Application
        Get
            Return HostApplication
        End Get
    End Property

    ''' <summary>
    ''' The tags, lists and date formats that the add-in carries in AddinData.xml, one table each.
    ''' </summary>
    Friend Shared Function GetAddinData() As DataSet
        Dim dsAddinData As New DataSet
        dsAddinData.ReadXml(GetType(AddinModule).Assembly.GetManifestResourceStream("NeedlesOfficeAddIn.AddinData.xml"))
        Return dsAddinData
    End Function

    Public Function GetDateFormats() As DataTable
        Return GetAddinData().Tables("DateFormats")
    End Function

    ''' <summary>
    ''' Opens the task pane of the given type, as the add-in's ribbon buttons do.
    ''' </summary>
    Public Function ShowTaskPane(PaneType As TaskPane.TaskPaneType) As TaskPane
        Dim Pane As New TaskPane
        Pane.AddinModule = Me
        Pane.TaskPaneValue = PaneType
        Pane.FormatByTaskPaneType()
        Pane.Show()
        Return Pane
    End Function
End Class
