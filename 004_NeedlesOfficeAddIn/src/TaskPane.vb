''' <summary>
''' Shows one of several insert modes, chosen by TaskPaneValue. FormatByTaskPaneType reads that
''' value to set the title, show or hide ucInsertTag and resize the layout rows, so the value must
''' be set before the call. The caption is cleared while the pane is active and refilled from the
''' same value when it deactivates. ScaleForm enlarges a form by the screen DPI and keeps the factor
''' in sngScaleFactor between calls.
''' </summary>
Public Class TaskPane
#Region "Properties"
    Friend Property NDAddinModule As AddinModule
    Public Enum TaskPaneType
        InsertTag
        InsertList
        InsertData
        TemplateWizard
    End Enum
    Public TaskPaneValue As TaskPaneType
    Public sngScaleFactor As Single = 1
#End Region
#Region "Form Control"
    Private Sub TaskPane_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Gives the embedded tag control its add-in module when the pane loads, before any
        ' formatting call reaches that control.
        ucInsertTag.NDAddinModule = AddinModule
    End Sub
    Private Sub TaskPane_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Text = ""
    End Sub

    Private Sub TaskPane_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        ' Reset whatever these values should be on deactivate, and change it back when the "on showing" event occurs
        Select Case TaskPaneValue
            Case TaskPaneType.InsertTag
                Text = "Insert Tag"
            Case TaskPaneType.InsertList
                Text = "Insert List"
            Case TaskPaneType.InsertData
                Text = "Insert Data"
            Case TaskPaneType.TemplateWizard
                Text = "Template Wizard"
            Case Else
                Text = ""
        End Select
    End Sub

    Public Sub FormatByTaskPaneType()
        Select Case TaskPaneValue
            Case TaskPaneType.InsertTag
                lblTitle.Text = "Insert Tag"
                ucInsertTag.Visible = True
                ucInsertTag.TaskPaneValue = TaskPaneType.InsertTag
                ' Both insert modes use the same layout: row 2 gets height 100 and row 1 collapses
                ' to 0.
                tlpTaskPane.RowStyles(2).Height = 100
                tlpTaskPane.RowStyles(1).Height = 0
                ucInsertTag.FormatByTaskPaneType(ucInsertTag.TaskPaneValue)
            Case TaskPaneType.InsertList
                lblTitle.Text = "Insert List"
                ucInsertTag.Visible = True
                ucInsertTag.TaskPaneValue = TaskPaneType.InsertList
                tlpTaskPane.RowStyles(2).Height = 100
                tlpTaskPane.RowStyles(1).Height = 0
                ucInsertTag.FormatByTaskPaneType(ucInsertTag.TaskPaneValue)
            ' InsertData and TemplateWizard also land here, so they get the "Neos" title and a
            ' hidden tag control.
            Case Else
                lblTitle.Text = "Neos"
                ucInsertTag.Visible = False
        End Select
    End Sub

    Public Sub ScaleForm(ByVal WindowsForm As System.Windows.Forms.Form)
        ' Call this to scale the given form based on the user's screen
        Using g As Graphics = WindowsForm.CreateGraphics
            If g.DpiX > 96 Then
                ' At 144 DPI this gives 144 / 96 = 1.5; at 96 DPI or below the factor keeps the
                ' value it already held, 1 at first.
                sngScaleFactor = g.DpiX / 96.0F
            End If
            ' Only scale when WindowsForm.AutoScaleDimensions = WindowsForm.CurrentAutoScaleDimensions
            If WindowsForm.AutoScaleDimensions = WindowsForm.CurrentAutoScaleDimensions Then
                ' Scale multiplies the current size, so a 400x300 form at factor 1.5 becomes
                ' 600x450. Calling this again on the same form multiplies it again.
                WindowsForm.Scale(New SizeF(Me.sngScaleFactor, Me.sngScaleFactor))
            End If
        End Using
    End Sub
#End Region

End Class
