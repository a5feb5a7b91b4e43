<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InsertPrompt
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim UIComboBoxItem1 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem2 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem3 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem4 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Dim UIComboBoxItem5 As Janus.Windows.EditControls.UIComboBoxItem = New Janus.Windows.EditControls.UIComboBoxItem()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.txtPrompt = New System.Windows.Forms.TextBox()
        Me.lblDataType = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmbDateFormat = New Janus.Windows.EditControls.UIComboBox()
        Me.lblDateFormat = New System.Windows.Forms.Label()
        Me.txtSelectList = New System.Windows.Forms.TextBox()
        Me.lblSelectList = New System.Windows.Forms.Label()
        Me.cmbDataType = New Janus.Windows.EditControls.UIComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPrompt
        '
        Me.lblPrompt.AutoSize = True
        Me.lblPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPrompt.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.lblPrompt.Location = New System.Drawing.Point(10, 10)
        Me.lblPrompt.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(89, 25)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Prompt:"
        '
        'txtPrompt
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtPrompt, 3)
        Me.txtPrompt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPrompt.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.txtPrompt.Location = New System.Drawing.Point(119, 10)
        Me.txtPrompt.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.txtPrompt.Name = "txtPrompt"
        Me.txtPrompt.Size = New System.Drawing.Size(205, 25)
        Me.txtPrompt.TabIndex = 1
        '
        'lblDataType
        '
        Me.lblDataType.AutoSize = True
        Me.lblDataType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDataType.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.lblDataType.Location = New System.Drawing.Point(10, 48)
        Me.lblDataType.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.lblDataType.Name = "lblDataType"
        Me.lblDataType.Size = New System.Drawing.Size(89, 25)
        Me.lblDataType.TabIndex = 2
        Me.lblDataType.Text = "Data Type:"
        '
        'btnOK
        '
        Me.btnOK.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.btnOK.Location = New System.Drawing.Point(164, 162)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 35)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.btnCancel.Location = New System.Drawing.Point(254, 162)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 35)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.cmbDateFormat, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDateFormat, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtSelectList, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSelectList, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPrompt, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDataType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPrompt, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cmbDataType, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(334, 171)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'cmbDateFormat
        '
        Me.cmbDateFormat.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbDateFormat, 3)
        Me.cmbDateFormat.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbDateFormat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbDateFormat.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.cmbDateFormat.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cmbDateFormat.Location = New System.Drawing.Point(119, 86)
        Me.cmbDateFormat.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.cmbDateFormat.MaxDropDownItems = 10
        Me.cmbDateFormat.Name = "cmbDateFormat"
        Me.cmbDateFormat.Size = New System.Drawing.Size(205, 25)
        Me.cmbDateFormat.TabIndex = 5
        Me.cmbDateFormat.Visible = False
        '
        'lblDateFormat
        '
        Me.lblDateFormat.AutoSize = True
        Me.lblDateFormat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDateFormat.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.lblDateFormat.Location = New System.Drawing.Point(10, 86)
        Me.lblDateFormat.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.lblDateFormat.Name = "lblDateFormat"
        Me.lblDateFormat.Size = New System.Drawing.Size(89, 25)
        Me.lblDateFormat.TabIndex = 4
        Me.lblDateFormat.Text = "Date Format:"
        Me.lblDateFormat.Visible = False
        '
        'txtSelectList
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtSelectList, 3)
        Me.txtSelectList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSelectList.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.txtSelectList.Location = New System.Drawing.Point(119, 124)
        Me.txtSelectList.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.txtSelectList.Name = "txtSelectList"
        Me.txtSelectList.Size = New System.Drawing.Size(205, 25)
        Me.txtSelectList.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtSelectList, "Enter comma separated list of options.")
        Me.txtSelectList.Visible = False
        '
        'lblSelectList
        '
        Me.lblSelectList.AutoSize = True
        Me.lblSelectList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSelectList.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.lblSelectList.Location = New System.Drawing.Point(10, 124)
        Me.lblSelectList.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.lblSelectList.Name = "lblSelectList"
        Me.lblSelectList.Size = New System.Drawing.Size(89, 25)
        Me.lblSelectList.TabIndex = 6
        Me.lblSelectList.Text = "Select List:"
        Me.lblSelectList.Visible = False
        '
        'cmbDataType
        '
        Me.cmbDataType.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.TableLayoutPanel1.SetColumnSpan(Me.cmbDataType, 3)
        Me.cmbDataType.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbDataType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbDataType.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.cmbDataType.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        UIComboBoxItem1.FormatStyle.Alpha = 0
        UIComboBoxItem1.IsSeparator = False
        UIComboBoxItem1.Text = "Currency"
        UIComboBoxItem2.FormatStyle.Alpha = 0
        UIComboBoxItem2.IsSeparator = False
        UIComboBoxItem2.Text = "Date"
        UIComboBoxItem3.FormatStyle.Alpha = 0
        UIComboBoxItem3.IsSeparator = False
        UIComboBoxItem3.Text = "Name"
        UIComboBoxItem4.FormatStyle.Alpha = 0
        UIComboBoxItem4.IsSeparator = False
        UIComboBoxItem4.Text = "Select"
        UIComboBoxItem5.FormatStyle.Alpha = 0
        UIComboBoxItem5.IsSeparator = False
        UIComboBoxItem5.Text = "Text"
        Me.cmbDataType.Items.AddRange(New Janus.Windows.EditControls.UIComboBoxItem() {UIComboBoxItem1, UIComboBoxItem2, UIComboBoxItem3, UIComboBoxItem4, UIComboBoxItem5})
        Me.cmbDataType.Location = New System.Drawing.Point(119, 48)
        Me.cmbDataType.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(205, 25)
        Me.cmbDataType.TabIndex = 3
        '
        'InsertPrompt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(334, 171)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(270, 170)
        Me.Name = "InsertPrompt"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Prompt Details"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents txtPrompt As System.Windows.Forms.TextBox
    Friend WithEvents lblDataType As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmbDataType As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblSelectList As System.Windows.Forms.Label
    Friend WithEvents txtSelectList As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbDateFormat As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblDateFormat As System.Windows.Forms.Label
End Class
