<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DateFormat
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
        Me.cmbDateFormat = New Janus.Windows.EditControls.UIComboBox()
        Me.lblDateFormat = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmbDateFormat
        '
        Me.cmbDateFormat.BorderStyle = Janus.Windows.UI.BorderStyle.Flat
        Me.cmbDateFormat.ComboStyle = Janus.Windows.EditControls.ComboStyle.DropDownList
        Me.cmbDateFormat.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.cmbDateFormat.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.cmbDateFormat.Location = New System.Drawing.Point(10, 40)
        Me.cmbDateFormat.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.cmbDateFormat.MaxDropDownItems = 10
        Me.cmbDateFormat.Name = "cmbDateFormat"
        Me.cmbDateFormat.Size = New System.Drawing.Size(213, 25)
        Me.cmbDateFormat.TabIndex = 1
        '
        'lblDateFormat
        '
        Me.lblDateFormat.AutoSize = True
        Me.lblDateFormat.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.lblDateFormat.Location = New System.Drawing.Point(10, 10)
        Me.lblDateFormat.Margin = New System.Windows.Forms.Padding(10, 10, 10, 3)
        Me.lblDateFormat.Name = "lblDateFormat"
        Me.lblDateFormat.Size = New System.Drawing.Size(134, 19)
        Me.lblDateFormat.TabIndex = 0
        Me.lblDateFormat.Text = "Select a date format:"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.btnCancel.Location = New System.Drawing.Point(153, 80)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(70, 35)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.btnOK.Location = New System.Drawing.Point(78, 80)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(70, 35)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'DateFormat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.ClientSize = New System.Drawing.Size(232, 125)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblDateFormat)
        Me.Controls.Add(Me.cmbDateFormat)
        Me.MinimumSize = New System.Drawing.Size(248, 164)
        Me.Name = "DateFormat"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set Date Format"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbDateFormat As Janus.Windows.EditControls.UIComboBox
    Friend WithEvents lblDateFormat As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
