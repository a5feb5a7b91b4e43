<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertTag
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grdTags = New System.Windows.Forms.DataGridView()
        Me.pnlButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.btnPrompt = New System.Windows.Forms.Button()
        CType(Me.grdTags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdTags
        '
        Me.grdTags.AllowUserToAddRows = False
        Me.grdTags.AllowUserToDeleteRows = False
        Me.grdTags.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdTags.BackgroundColor = System.Drawing.Color.White
        Me.grdTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTags.MultiSelect = False
        Me.grdTags.Name = "grdTags"
        Me.grdTags.ReadOnly = True
        Me.grdTags.RowHeadersVisible = False
        Me.grdTags.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTags.TabIndex = 0
        '
        'pnlButtons
        '
        Me.pnlButtons.AutoSize = True
        Me.pnlButtons.Controls.Add(Me.btnInsert)
        Me.pnlButtons.Controls.Add(Me.btnPrompt)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.TabIndex = 1
        '
        'btnInsert
        '
        Me.btnInsert.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.btnInsert.Margin = New System.Windows.Forms.Padding(10)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(70, 35)
        Me.btnInsert.TabIndex = 0
        Me.btnInsert.Text = "Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnPrompt
        '
        Me.btnPrompt.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.btnPrompt.Margin = New System.Windows.Forms.Padding(10)
        Me.btnPrompt.Name = "btnPrompt"
        Me.btnPrompt.Size = New System.Drawing.Size(70, 35)
        Me.btnPrompt.TabIndex = 1
        Me.btnPrompt.Text = "Prompt"
        Me.btnPrompt.UseVisualStyleBackColor = True
        '
        'InsertTag
        '
        Me.Controls.Add(Me.grdTags)
        Me.Controls.Add(Me.pnlButtons)
        Me.Name = "InsertTag"
        Me.Size = New System.Drawing.Size(300, 223)
        CType(Me.grdTags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdTags As System.Windows.Forms.DataGridView
    Friend WithEvents pnlButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents btnPrompt As System.Windows.Forms.Button
End Class
