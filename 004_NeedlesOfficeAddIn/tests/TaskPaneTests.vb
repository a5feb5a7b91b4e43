Imports System.Windows.Forms
Imports NeedlesOfficeAddIn
Imports Xunit

' These show the add-in's windows, so they run under Xvfb (DISPLAY set).
<Collection("Windows")>
Partial Public Class TaskPaneTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh Word application with one empty document, and an add-in module bound
    ''' to it. Pane keeps the pane opened most recently.
    ''' </summary>
    Private ReadOnly Word As New Microsoft.Office.Interop.Word.Application
    Private ReadOnly AddIn As New AddinModule With {.HostApplication = Word}
    Private Pane As TaskPane

    Public Sub Dispose() Implements IDisposable.Dispose
        If Pane IsNot Nothing Then Pane.Dispose()
    End Sub

    ''' <summary>
    ''' DoEvents lets the newly shown pane handle its pending messages, such as load and layout,
    ''' before the test inspects it.
    ''' </summary>
    Private Function Open(PaneType As TaskPane.TaskPaneType) As TaskPane
        Pane = AddIn.ShowTaskPane(PaneType)
        Application.DoEvents()
        Return Pane
    End Function

    ''' <summary>
    ''' Scans every row and makes the matching one current through its first cell, because Insert
    ''' reads the tag from CurrentRow. If no row matches, the current row stays as it was.
    ''' </summary>
    Private Sub SelectTag(Tag As String)
        For Each Row As DataGridViewRow In Pane.ucInsertTag.grdTags.Rows
            If Row.Cells("Tag").Value = Tag Then Pane.ucInsertTag.grdTags.CurrentCell = Row.Cells(0)
        Next
    End Sub

    ' Runs Start; each handler gets the next modal window that opens meanwhile, in turn. A timer
    ' does not tick again while its own handler runs, so each handler arms a new one for the next.
    ' A failed handler closes its window and fails the test once Start has returned.
    Private Shared Sub WithModals(Start As Action, ParamArray Handlers() As Action(Of Form))
        Dim Pending As New Queue(Of Action(Of Form))(Handlers)
        Dim Seen As New List(Of Form)
        Dim Timers As New List(Of Timer)
        Dim Failure As Exception = Nothing
        Dim Arm As Action = Nothing
        Arm = Sub()
                  Dim Tick As New Timer With {.Interval = 50}
                  Timers.Add(Tick)
                  AddHandler Tick.Tick,
                      Sub()
                          ' Takes the latest form that is modal, visible and not yet handed out. A
                          ' dialog still open behind its own message box is therefore never given
                          ' to a second handler.
                          Dim Modal As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not Seen.Contains(f))
                          If Modal Is Nothing OrElse Not Tick.Enabled Then Return
                          Tick.Stop()
                          Seen.Add(Modal)
                          ' The next timer is armed before the handler runs, because a handler can
                          ' block inside a modal window of its own, such as a message box opened
                          ' by an OK click.
                          Dim Handler As Action(Of Form) = Pending.Dequeue()
                          If Pending.Count > 0 Then Arm()
                          Try
                              Handler(Modal)
                          Catch ex As Exception
                              Failure = ex
                              ' Closing the window lets its ShowDialog return, so Start can finish
                              ' instead of hanging. The stored failure is then thrown below.
                              Modal.Close()
                          End Try
                      End Sub
                  Tick.Start()
              End Sub
        Arm()
        Start()
        Timers.ForEach(Sub(Tick) Tick.Dispose())
        If Failure IsNot Nothing Then Throw Failure
        ' Any handler left over means fewer modal windows opened than expected, and the test
        ' fails.
        Assert.Empty(Pending)
    End Sub

    <Theory>
    <InlineData(TaskPane.TaskPaneType.InsertTag, "Insert Tag", "Tags")>
    <InlineData(TaskPane.TaskPaneType.InsertList, "Insert List", "Lists")>
    Public Sub InsertPanesShowTheirTitleLogoAndGrid(PaneType As TaskPane.TaskPaneType, Title As String, Table As String)
        Open(PaneType)
        Assert.Equal(Title, Pane.lblTitle.Text)
        Assert.NotNull(Pane.NDLogo.Image)
        Assert.True(Pane.ucInsertTag.Visible)
        Assert.Equal(PaneType, Pane.ucInsertTag.TaskPaneValue)
        Assert.Same(AddIn, Pane.ucInsertTag.NDAddinModule)
        ' In the insert panes, the third layout row takes all the room and the second collapses to
        ' zero. The grid shows exactly one row per row of its table.
        Assert.Equal(100.0F, Pane.tlpTaskPane.RowStyles(2).Height)
        Assert.Equal(0.0F, Pane.tlpTaskPane.RowStyles(1).Height)
        Assert.Equal(AddinModule.GetAddinData().Tables(Table).Rows.Count, Pane.ucInsertTag.grdTags.Rows.Count)
        Assert.True(Pane.ucInsertTag.grdTags.Enabled)
    End Sub

    <Theory>
    <InlineData(TaskPane.TaskPaneType.InsertData)>
    <InlineData(TaskPane.TaskPaneType.TemplateWizard)>
    Public Sub OtherPanesHideTheInsertPanel(PaneType As TaskPane.TaskPaneType)
        Open(PaneType)
        ' Panes without the insert panel keep the title "Neos" and give the third layout row only
        ' 50.
        Assert.Equal("Neos", Pane.lblTitle.Text)
        Assert.False(Pane.ucInsertTag.Visible)
        Assert.Equal(50.0F, Pane.tlpTaskPane.RowStyles(2).Height)
    End Sub

    ' Activation goes through the window manager, so these wait for it.
    Private Shared Sub WaitFor(Condition As Func(Of Boolean))
        ' Polls for up to five seconds, pumping messages every 20 ms. A timeout returns silently,
        ' and the asserts that follow report the failure.
        Dim Deadline As Date = Now.AddSeconds(5)
        Do Until Condition() OrElse Now > Deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub CaptionIsBlankWhileActiveAndNamedWhenDeactivated()
        Open(TaskPane.TaskPaneType.InsertList)
        Pane.Activate()
        WaitFor(Function() Form.ActiveForm Is Pane)
        Using Other As New Form
            Other.Show()
            Other.Activate()
            ' The caption stays empty while the pane is active. It shows the pane's title once
            ' another form takes activation, and clears again when the pane is reactivated.
            WaitFor(Function() Pane.Text <> "")
            Assert.Equal("Insert List", Pane.Text)
            Pane.Activate()
            WaitFor(Function() Pane.Text = "")
            Assert.Same(Pane, Form.ActiveForm)
            Assert.Equal("", Pane.Text)
        End Using
    End Sub

    <Fact>
    Public Sub InsertTypesTheSelectedTagIntoTheDocument()
        Open(TaskPane.TaskPaneType.InsertTag)
        SelectTag("party.name")
        Pane.ucInsertTag.btnInsert.PerformClick()
        ' A tag that is not a date goes in straight away as "{party.name}", without a format
        ' dialog.
        Assert.Equal("{party.name}", Word.ActiveDocument.Content.Text)
    End Sub

    <Fact>
    Public Sub PanelCanStartWithGridAndButtonsDisabled()
        ' The panel is hosted in a plain form, and its Load event runs when the form is shown.
        ' That is when DisableGridAndButtonsOnFirstLoad turns off the grid and both buttons.
        Using Host As New Form, Panel As New InsertTag With {.DisableGridAndButtonsOnFirstLoad = True}
            Host.Controls.Add(Panel)
            Host.Show()
            Assert.False(Panel.grdTags.Enabled)
            Assert.False(Panel.btnInsert.Enabled)
            Assert.False(Panel.btnPrompt.Enabled)
        End Using
    End Sub
End Class
