' Plain stand-in for the Internet Explorer ActiveX control (AxSHDocVw.AxWebBrowser): there is no
' COM here and no browser is rebuilt. It takes the designer's settings and shows the URL it is
' sent to as its text.
Namespace AxSHDocVw

    Public Class AxWebBrowser
        Inherits System.Windows.Forms.Label
        Implements System.ComponentModel.ISupportInitialize

        Public Property ContainingControl As System.Windows.Forms.ContainerControl
        Public Property OcxState As System.Windows.Forms.AxHost.State

        Public Sub Navigate(ByVal URL As String)
            Me.Text = URL
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
