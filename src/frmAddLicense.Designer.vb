<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddLicense
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblHelp = New System.Windows.Forms.LinkLabel()
        Me.txtLicenseNumber = New System.Windows.Forms.TextBox()
        Me.txtLicenseName = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(52, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Lizenznehmer"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Seriennummer"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(297, 96)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(163, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Seriennummer prüfen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(52, 101)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(187, 13)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Sie haben noch keine Seriennummer?"
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.Location = New System.Drawing.Point(432, 9)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(28, 13)
        Me.lblHelp.TabIndex = 6
        Me.lblHelp.TabStop = True
        Me.lblHelp.Text = "Hilfe"
        '
        'txtLicenseNumber
        '
        Me.txtLicenseNumber.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.XcelPack1.My.MySettings.Default, "LicenseNumber", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtLicenseNumber.Location = New System.Drawing.Point(171, 59)
        Me.txtLicenseNumber.Name = "txtLicenseNumber"
        Me.txtLicenseNumber.Size = New System.Drawing.Size(289, 20)
        Me.txtLicenseNumber.TabIndex = 2
        Me.txtLicenseNumber.Text = Global.XcelPack1.My.MySettings.Default.LicenseNumber
        '
        'txtLicenseName
        '
        Me.txtLicenseName.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.XcelPack1.My.MySettings.Default, "LicenseName", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtLicenseName.Location = New System.Drawing.Point(171, 33)
        Me.txtLicenseName.Name = "txtLicenseName"
        Me.txtLicenseName.Size = New System.Drawing.Size(289, 20)
        Me.txtLicenseName.TabIndex = 0
        Me.txtLicenseName.Text = Global.XcelPack1.My.MySettings.Default.LicenseName
        '
        'frmAddLicense
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 132)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtLicenseNumber)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLicenseName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddLicense"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Seriennummer eingeben"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtLicenseName As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtLicenseNumber As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents lblHelp As LinkLabel
End Class
