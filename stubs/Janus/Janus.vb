' Stand-in for the Janus Windows Forms controls, which are not here: a combo box built on
' WinForms' ComboBox with the properties the dialogs' designers set. Its items are
' UIComboBoxItems shown by their Text, and it raises SelectedItemChanged when the selection
' changes.
Namespace Windows.UI
    Public Enum BorderStyle
        [Default]
        Flat
    End Enum
End Namespace

Namespace Windows.EditControls
    Public Enum ComboStyle
        Combo
        DropDownList
    End Enum

    Public Class UIComboBox
        Inherits System.Windows.Forms.ComboBox

        Public Event SelectedItemChanged As EventHandler

        Public Shadows Property BorderStyle As UI.BorderStyle

        Public Property FlatBorderColor As System.Drawing.Color

        Public Property ComboStyle As ComboStyle
            Get
                Return If(DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList, ComboStyle.DropDownList, ComboStyle.Combo)
            End Get
            Set(value As ComboStyle)
                DropDownStyle = If(value = ComboStyle.DropDownList, System.Windows.Forms.ComboBoxStyle.DropDownList, System.Windows.Forms.ComboBoxStyle.DropDown)
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedItemChanged(Me, e)
        End Sub
    End Class

    Public Class UIComboBoxItem
        Public Property Text As String
        Public Property IsSeparator As Boolean
        Public ReadOnly Property FormatStyle As New FormatStyle

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class FormatStyle
        Public Property Alpha As Integer
    End Class
End Namespace
