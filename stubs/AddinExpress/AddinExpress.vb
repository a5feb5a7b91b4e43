' Stand-in for Add-in Express, the framework that hosts the add-in in Word, which is not here.
' The module base carries the host application that loaded the add-in; the task pane is a plain
' form that knows its add-in module.
Namespace MSO
    Public Class ADXAddinModule
        Inherits System.ComponentModel.Component

        ' Set by the host when it loads the add-in.
        Public Property HostApplication As Object
    End Class
End Namespace

Namespace WD
    Public Class ADXWordTaskPane
        Inherits System.Windows.Forms.Form

        Public Property AddinModule As MSO.ADXAddinModule
    End Class
End Namespace
