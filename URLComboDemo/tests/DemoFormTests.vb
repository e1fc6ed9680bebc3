''' <summary>
''' Drives the demo form: sets the combo box text, clicks Button1, then expects the form's one
''' browser control to show that same address.
''' </summary>
Public Class DemoFormTests

    <Fact>
    Public Sub GoOpensTheTypedAddressInTheBrowser()
        Using form As New URLCombo_Demo.DemoForm
            form.Show()
            form.Controls.Find("_urlComboBox", True)(0).Text = "http://example.org/"
            CType(form.Controls.Find("Button1", True)(0), Button).PerformClick()
            ' OfType searches only the form's direct children, and Single fails unless exactly one
            ' browser control is there.
            Assert.Equal("http://example.org/", form.Controls.OfType(Of AxSHDocVw.AxWebBrowser)().Single().Text)
        End Using
    End Sub
End Class
