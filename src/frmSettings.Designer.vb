<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Me.txtRatePath = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.chkAutoUpdates = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(77, 55)
        Me.Label1.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(574, 32)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bitte wählen Sie ein Arbeitsverzeichnis aus::"
        '
        'txtRatePath
        '
        Me.txtRatePath.Location = New System.Drawing.Point(85, 93)
        Me.txtRatePath.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.txtRatePath.Name = "txtRatePath"
        Me.txtRatePath.Size = New System.Drawing.Size(1028, 38)
        Me.txtRatePath.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1157, 93)
        Me.Button1.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(115, 45)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(371, 279)
        Me.Button2.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(592, 57)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Einstellungen speichern"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(83, 379)
        Me.Label2.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(865, 64)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Sie können dieses Einstellungsfenster jederzeit durch Eingabe von " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "=XcelPack1 in einer beliebigen Excel-Zelle aufrufen."
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(83, 482)
        Me.LinkLabel1.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(73, 32)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Hilfe"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(221, 482)
        Me.LinkLabel2.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(96, 32)
        Me.LinkLabel2.TabIndex = 8
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Status"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(979, 479)
        Me.LinkLabel3.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(304, 32)
        Me.LinkLabel3.TabIndex = 9
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Aktualisierung manuell"
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.Location = New System.Drawing.Point(83, 568)
        Me.lblLicense.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(178, 32)
        Me.lblLicense.TabIndex = 11
        Me.lblLicense.Text = "Lizenzierung"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(843, 548)
        Me.Button3.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(432, 69)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Lizenz eingeben/ändern"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(981, 21)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(289, 29)
        Me.lblVersion.TabIndex = 13
        Me.lblVersion.Text = "Version 1.10, August 2016"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(363, 482)
        Me.LinkLabel4.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(363, 32)
        Me.LinkLabel4.TabIndex = 16
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "Einstellungen zurücksetzen"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = My.MySettings.Default.ShowUpdateMessages
        Me.CheckBox1.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "ShowUpdateMessages", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBox1.Location = New System.Drawing.Point(648, 157)
        Me.CheckBox1.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(459, 36)
        Me.CheckBox1.TabIndex = 15
        Me.CheckBox1.Text = "Erfolgreiches Update bestätigen"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'chkAutoUpdates
        '
        Me.chkAutoUpdates.AutoSize = True
        Me.chkAutoUpdates.Checked = My.MySettings.Default.AutoUpdates
        Me.chkAutoUpdates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoUpdates.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "AutoUpdates", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAutoUpdates.Location = New System.Drawing.Point(88, 157)
        Me.chkAutoUpdates.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.chkAutoUpdates.Name = "chkAutoUpdates"
        Me.chkAutoUpdates.Size = New System.Drawing.Size(469, 36)
        Me.chkAutoUpdates.TabIndex = 14
        Me.chkAutoUpdates.Text = "Automatische Updates aktivieren"
        Me.chkAutoUpdates.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(16.0!, 31.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1312, 656)
        Me.Controls.Add(Me.LinkLabel4)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.chkAutoUpdates)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.LinkLabel3)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtRatePath)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(8, 7, 8, 7)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "XcelPack1 - Einstellungen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtRatePath As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents LinkLabel3 As LinkLabel
    Friend WithEvents lblLicense As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents lblVersion As Label
    Friend WithEvents chkAutoUpdates As CheckBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents LinkLabel4 As LinkLabel
End Class
