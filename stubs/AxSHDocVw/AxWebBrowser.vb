''' <summary>
''' Stand-in for the Internet Explorer browser control's ActiveX wrapper, which cannot be had
''' here. It renders nothing: it shows the address it was asked to open as its text.
''' </summary>
Public Class AxWebBrowser
    Inherits System.Windows.Forms.Label
    Implements System.ComponentModel.ISupportInitialize

    Public Property OcxState As System.Windows.Forms.AxHost.State

    Public Sub Navigate2(ByVal URL As Object)
        Me.Text = CStr(URL)
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class
