<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TaskPane
    Inherits AddinExpress.WD.ADXWordTaskPane

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.tlpTaskPane = New System.Windows.Forms.TableLayoutPanel()
        Me.NDLogo = New System.Windows.Forms.PictureBox()
        Me.ucInsertTag = New NeedlesOfficeAddIn.InsertTag()
        Me.tlpTaskPane.SuspendLayout()
        CType(Me.NDLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.White
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(47, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.lblTitle.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.Location = New System.Drawing.Point(57, 3)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(240, 48)
        Me.lblTitle.TabIndex = 22
        Me.lblTitle.Text = "Insert Tag"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tlpTaskPane
        '
        Me.tlpTaskPane.BackColor = System.Drawing.Color.White
        Me.tlpTaskPane.ColumnCount = 2
        Me.tlpTaskPane.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpTaskPane.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpTaskPane.Controls.Add(Me.NDLogo, 0, 0)
        Me.tlpTaskPane.Controls.Add(Me.lblTitle, 1, 0)
        Me.tlpTaskPane.Controls.Add(Me.ucInsertTag, 0, 2)
        Me.tlpTaskPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpTaskPane.Location = New System.Drawing.Point(0, 0)
        Me.tlpTaskPane.Margin = New System.Windows.Forms.Padding(0)
        Me.tlpTaskPane.Name = "tlpTaskPane"
        Me.tlpTaskPane.RowCount = 3
        Me.tlpTaskPane.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpTaskPane.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTaskPane.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpTaskPane.Size = New System.Drawing.Size(300, 500)
        Me.tlpTaskPane.TabIndex = 24
        '
        'NDLogo
        '
        Me.NDLogo.BackColor = System.Drawing.Color.White
        Me.NDLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NDLogo.Image = My.Resources.Resources.Needles_Neos___Mark
        Me.NDLogo.Location = New System.Drawing.Point(3, 3)
        Me.NDLogo.Name = "NDLogo"
        Me.NDLogo.Size = New System.Drawing.Size(48, 48)
        Me.NDLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NDLogo.TabIndex = 21
        Me.NDLogo.TabStop = False
        '
        'ucInsertTag
        '
        Me.ucInsertTag.BackColor = System.Drawing.Color.White
        Me.tlpTaskPane.SetColumnSpan(Me.ucInsertTag, 2)
        Me.ucInsertTag.DisableGridAndButtonsOnFirstLoad = False
        Me.ucInsertTag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucInsertTag.InTemplateWizard = False
        Me.ucInsertTag.Location = New System.Drawing.Point(0, 277)
        Me.ucInsertTag.Margin = New System.Windows.Forms.Padding(0)
        Me.ucInsertTag.Name = "ucInsertTag"
        Me.ucInsertTag.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.ucInsertTag.Size = New System.Drawing.Size(300, 223)
        Me.ucInsertTag.TabIndex = 23
        Me.ucInsertTag.TaskPaneValue = NeedlesOfficeAddIn.TaskPane.TaskPaneType.InsertTag
        '
        'TaskPane
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(300, 500)
        Me.Controls.Add(Me.tlpTaskPane)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(300, 500)
        Me.Name = "TaskPane"
        Me.ShowIcon = False
        Me.Text = ""
        Me.tlpTaskPane.ResumeLayout(False)
        CType(Me.NDLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NDLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ucInsertTag As NeedlesOfficeAddIn.InsertTag
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents tlpTaskPane As System.Windows.Forms.TableLayoutPanel
End Class
