Imports JALVIVIK.Windows.Forms

Partial Class DemoForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents urlCombo As URLComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents _axWebBrowser As AxSHDocVw.AxWebBrowser
    Friend WithEvents goButton As System.Windows.Forms.Button
    Friend WithEvents _urlComboBox As URLComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(DemoForm))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me._urlComboBox = New JALVIVIK.Windows.Forms.URLComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.goButton = New System.Windows.Forms.Button
        Me._axWebBrowser = New AxSHDocVw.AxWebBrowser
        Me.Panel1.SuspendLayout()
        CType(Me._axWebBrowser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label2, Me.Button1, Me._urlComboBox})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(570, 33)
        Me.Panel1.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Address:"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(532, 5)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "&Go"
        '
        '_urlComboBox
        '
        Me._urlComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me._urlComboBox.Flags = JALVIVIK.Windows.Forms.AutoCompleteFlags.Enabled
        Me._urlComboBox.Location = New System.Drawing.Point(61, 5)
        Me._urlComboBox.MRUKey = "Software\Microsoft\Internet Explorer\TypedURLs"
        Me._urlComboBox.MRUKeyHive = JALVIVIK.Windows.Forms.MRUKeyHive.CurrentUser
        Me._urlComboBox.Name = "_urlComboBox"
        Me._urlComboBox.Size = New System.Drawing.Size(461, 21)
        Me._urlComboBox.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Address:"
        '
        'goButton
        '
        Me.goButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.goButton.Location = New System.Drawing.Point(533, 6)
        Me.goButton.Name = "goButton"
        Me.goButton.Size = New System.Drawing.Size(32, 23)
        Me.goButton.TabIndex = 5
        Me.goButton.Text = "&Go"
        '
        '_axWebBrowser
        '
        Me._axWebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me._axWebBrowser.Enabled = True
        Me._axWebBrowser.Location = New System.Drawing.Point(0, 33)
        Me._axWebBrowser.OcxState = CType(resources.GetObject("_axWebBrowser.OcxState"), System.Windows.Forms.AxHost.State)
        Me._axWebBrowser.Size = New System.Drawing.Size(570, 341)
        Me._axWebBrowser.TabIndex = 4
        '
        'DemoForm
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(570, 374)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me._axWebBrowser, Me.Panel1})
        Me.Name = "DemoForm"
        Me.Text = "URLComboBox  Demo"
        Me.Panel1.ResumeLayout(False)
        CType(Me._axWebBrowser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
