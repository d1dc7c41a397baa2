' STAND-IN: Microsoft.WindowsCE.Forms.InputPanel, the handheld's on-screen keyboard (a device).
' It only keeps whether it is enabled.
Namespace Global.Microsoft.WindowsCE.Forms

    Public Class InputPanel
        Inherits ComponentModel.Component

        Public Enabled As Boolean

        Public Sub New(ByVal container As ComponentModel.IContainer)
            container.Add(Me)
        End Sub
    End Class

End Namespace
