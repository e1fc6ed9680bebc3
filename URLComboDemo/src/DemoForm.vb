Imports JALVIVIK.Windows.Forms

Public Class DemoForm

    ''' <summary>
    ''' The embedded WebBrowser ActiveX control needs a single-threaded COM apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New DemoForm)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Win Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Both Go buttons share this handler.
    ''' </summary>
    Private Sub goButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles goButton.Click, Button1.Click
        _axWebBrowser.Navigate2(_urlComboBox.Text)
    End Sub
End Class
