Imports System.Windows.Forms
Imports NeedlesOfficeAddIn
Imports Xunit

' The Set Date Format and Prompt Details dialogs, as the Insert Tag panel opens them.
Partial Public Class TaskPaneTests
    ''' <summary>
    ''' Opens the Insert Tag pane and selects case.date_opened, a date tag, so that Insert opens the
    ''' DateFormat dialog. The dialog is checked for the pane's add-in module before Answer chooses
    ''' its outcome.
    ''' </summary>
    Private Sub InsertDateTag(Answer As Action(Of DateFormat))
        Open(TaskPane.TaskPaneType.InsertTag)
        SelectTag("case.date_opened")
        WithModals(AddressOf Pane.ucInsertTag.btnInsert.PerformClick,
                   Sub(Dialog As DateFormat)
                       Assert.Same(AddIn, Dialog.NDAddinModule)
                       Answer(Dialog)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Each answer handles the next modal window in turn: first the InsertPrompt dialog, then any
    ''' message boxes it shows.
    ''' </summary>
    Private Sub InsertPrompt(ParamArray Answers() As Action(Of Form))
        Open(TaskPane.TaskPaneType.InsertTag)
        WithModals(AddressOf Pane.ucInsertTag.btnPrompt.PerformClick, Answers)
    End Sub

    <Fact>
    Public Sub DateTagGoesInWithTheChosenFormatPreselectedSecond()
        InsertDateTag(Sub(Dialog)
                          ' The dialog opens with the second format, "MM/dd/yyyy", already chosen.
                          ' Picking index 4 puts "yyyy-MM-dd" after the tag's "|".
                          Assert.Equal(1, Dialog.cmbDateFormat.SelectedIndex)
                          Assert.Equal("MM/dd/yyyy", Dialog.cmbDateFormat.Text)
                          Dialog.cmbDateFormat.SelectedIndex = 4
                          Dialog.btnOK.PerformClick()
                      End Sub)
        Assert.Equal("{case.date_opened|yyyy-MM-dd}", Word.ActiveDocument.Content.Text)
    End Sub

    <Fact>
    Public Sub CancelledOrClosedDateFormatInsertsNothing()
        ' Both Cancel and a plain Close must leave CancelInsert set. Across the two runs, nothing
        ' reaches the document.
        InsertDateTag(Sub(Dialog) Dialog.btnCancel.PerformClick())
        InsertDateTag(Sub(Dialog) Dialog.Close())
        Assert.Equal("", Word.ActiveDocument.Content.Text)
    End Sub

    <Fact>
    Public Sub PromptGoesInWithItsDateFormatLoadedOnFirstFocus()
        InsertPrompt(Sub(Dialog As InsertPrompt)
                         Assert.Same(AddIn, Dialog.NDAddinModule)
                         Dialog.txtPrompt.Text = "Hearing"
                         ' Choosing "Date" shows the format list and hides the select list. The
                         ' list has no DataSource until it first takes focus, and then five
                         ' formats load.
                         Dialog.cmbDataType.Text = "Date"
                         Assert.True(Dialog.cmbDateFormat.Visible)
                         Assert.False(Dialog.txtSelectList.Visible)
                         Assert.Null(Dialog.cmbDateFormat.DataSource)
                         Dialog.cmbDateFormat.Select()
                         Assert.Equal(5, Dialog.cmbDateFormat.Items.Count)
                         Dialog.cmbDateFormat.SelectedIndex = 2
                         Dialog.btnOK.PerformClick()
                     End Sub)
        ' The four fields are joined with "|": text, type, format and an empty list, which leaves
        ' the trailing "|".
        Assert.Equal("{?Hearing|Date|MMMM d, yyyy|}", Word.ActiveDocument.Content.Text)
    End Sub

    <Fact>
    Public Sub PromptKeepsItsSelectListOnlyForSelect()
        InsertPrompt(Sub(Dialog As InsertPrompt)
                         Dialog.txtPrompt.Text = "Pick"
                         Dialog.cmbDataType.Text = "Select"
                         Assert.True(Dialog.txtSelectList.Visible)
                         Assert.False(Dialog.cmbDateFormat.Visible)
                         Dialog.txtSelectList.Text = "a,b"
                         Dialog.btnOK.PerformClick()
                     End Sub)
        InsertPrompt(Sub(Dialog As InsertPrompt)
                         Dialog.txtPrompt.Text = "Name"
                         Dialog.cmbDataType.Text = "Select"
                         Dialog.txtSelectList.Text = "a,b"
                         ' A list typed while "Select" was chosen is dropped once the type becomes
                         ' "Text", giving "{?Name|Text||}". Each insert appends, so both prompts
                         ' appear in order.
                         Dialog.cmbDataType.Text = "Text"
                         Dialog.btnOK.PerformClick()
                     End Sub)
        Assert.Equal("{?Pick|Select||a,b}{?Name|Text||}", Word.ActiveDocument.Content.Text)
    End Sub

    <Fact>
    Public Sub PromptChecksEachFieldThenCancelInsertsNothing()
        Dim Prompt As InsertPrompt = Nothing
        Dim Seen As New List(Of String)
        ' Records each message box's title and closes it. One is queued for each of the three
        ' failed OK clicks.
        Dim Message As Action(Of Form) = Sub(Box)
                                             Seen.Add(Box.Text)
                                             Box.Close()
                                         End Sub
        InsertPrompt(Sub(Dialog As InsertPrompt)
                         Prompt = Dialog
                         ' Each OK with a field missing shows a box titled "Neos" and then focuses
                         ' that field: the prompt text first, then the data type, then the list
                         ' for "Select". The box closes before PerformClick returns, so titles and
                         ' control names alternate in Seen.
                         Dialog.btnOK.PerformClick()
                         Seen.Add(Dialog.ActiveControl.Name)
                         Dialog.txtPrompt.Text = "Pick"
                         Dialog.btnOK.PerformClick()
                         Seen.Add(Dialog.ActiveControl.Name)
                         Dialog.cmbDataType.Text = "Select"
                         Dialog.btnOK.PerformClick()
                         Seen.Add(Dialog.ActiveControl.Name)
                         Dialog.btnCancel.PerformClick()
                     End Sub, Message, Message, Message)
        Assert.Equal({"Neos", "txtPrompt", "Neos", "cmbDataType", "Neos", "txtSelectList"}, Seen)
        Assert.True(Prompt.CancelInsert)
        Assert.Equal("", Word.ActiveDocument.Content.Text)
    End Sub

    <Fact>
    Public Sub ScaleFormScalesByTheScreenDpiAndOneAtOrBelow96()
        Open(TaskPane.TaskPaneType.InsertTag)
        Using Dialog As New DateFormat
            ' The expected factor is worked out the same way: DPI / 96 above 96, otherwise 1. For
            ' example, 144 DPI gives 1.5, and the 70-wide OK button becomes CInt(105) = 105.
            Dim Dpi As Single = Dialog.CreateGraphics().DpiX
            Dim Factor As Single = If(Dpi > 96, Dpi / 96, 1)
            Pane.ScaleForm(Dialog)
            Assert.Equal(Factor, Pane.sngScaleFactor)
            Assert.Equal(CInt(70 * Factor), Dialog.btnOK.Width)
        End Using
    End Sub
End Class
