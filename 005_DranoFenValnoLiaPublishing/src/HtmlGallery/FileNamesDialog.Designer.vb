Namespace HtmlGallery
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileNamesDialog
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
        Me.CIndexFilePrefix = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CPageFilePrefix = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CHtmlFileSuffix = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CImageFilePrefix = New System.Windows.Forms.TextBox()
        Me.COK = New System.Windows.Forms.Button()
        Me.CCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CCssFilePrefix = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CIndexFileSuffix = New System.Windows.Forms.Label()
        Me.CPageFileSuffix = New System.Windows.Forms.Label()
        Me.CSetDefaults = New System.Windows.Forms.Button()
        Me.CImageFileSuffix = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Präfix für die &Indexdatei:"
        '
        'CIndexFilePrefix
        '
        Me.CIndexFilePrefix.Location = New System.Drawing.Point(12, 74)
        Me.CIndexFilePrefix.Name = "CIndexFilePrefix"
        Me.CIndexFilePrefix.Size = New System.Drawing.Size(200, 22)
        Me.CIndexFilePrefix.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(159, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Präfix für &Seitendateien:"
        '
        'CPageFilePrefix
        '
        Me.CPageFilePrefix.Location = New System.Drawing.Point(12, 119)
        Me.CPageFilePrefix.Name = "CPageFilePrefix"
        Me.CPageFilePrefix.Size = New System.Drawing.Size(200, 22)
        Me.CPageFilePrefix.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(210, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "&Dateiendung für HTML-Dateien:"
        '
        'CHtmlFileSuffix
        '
        Me.CHtmlFileSuffix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CHtmlFileSuffix.FormattingEnabled = True
        Me.CHtmlFileSuffix.Items.AddRange(New Object() {".html", ".htm"})
        Me.CHtmlFileSuffix.Location = New System.Drawing.Point(12, 164)
        Me.CHtmlFileSuffix.Name = "CHtmlFileSuffix"
        Me.CHtmlFileSuffix.Size = New System.Drawing.Size(96, 24)
        Me.CHtmlFileSuffix.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(142, 17)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Präfix für &Bilddateien:"
        '
        'CImageFilePrefix
        '
        Me.CImageFilePrefix.Location = New System.Drawing.Point(12, 211)
        Me.CImageFilePrefix.Name = "CImageFilePrefix"
        Me.CImageFilePrefix.Size = New System.Drawing.Size(200, 22)
        Me.CImageFilePrefix.TabIndex = 12
        '
        'COK
        '
        Me.COK.Location = New System.Drawing.Point(341, 12)
        Me.COK.Name = "COK"
        Me.COK.Size = New System.Drawing.Size(96, 32)
        Me.COK.TabIndex = 14
        Me.COK.Text = "OK"
        Me.COK.UseVisualStyleBackColor = True
        '
        'CCancel
        '
        Me.CCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CCancel.Location = New System.Drawing.Point(341, 50)
        Me.CCancel.Name = "CCancel"
        Me.CCancel.Size = New System.Drawing.Size(96, 32)
        Me.CCancel.TabIndex = 15
        Me.CCancel.Text = "Abbrechen"
        Me.CCancel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 256)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(393, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Präfixe dürfen folgende Zeichen enthalten:, 0 - 9, a - z, A - Z."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(160, 17)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Präfix für die &CSS-Datei:"
        '
        'CCssFilePrefix
        '
        Me.CCssFilePrefix.Location = New System.Drawing.Point(12, 29)
        Me.CCssFilePrefix.Name = "CCssFilePrefix"
        Me.CCssFilePrefix.Size = New System.Drawing.Size(200, 22)
        Me.CCssFilePrefix.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(218, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(33, 17)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = ".css"
        '
        'CIndexFileSuffix
        '
        Me.CIndexFileSuffix.AutoSize = True
        Me.CIndexFileSuffix.Location = New System.Drawing.Point(218, 77)
        Me.CIndexFileSuffix.Name = "CIndexFileSuffix"
        Me.CIndexFileSuffix.Size = New System.Drawing.Size(38, 17)
        Me.CIndexFileSuffix.TabIndex = 5
        Me.CIndexFileSuffix.Text = ".html"
        '
        'CPageFileSuffix
        '
        Me.CPageFileSuffix.AutoSize = True
        Me.CPageFileSuffix.Location = New System.Drawing.Point(218, 122)
        Me.CPageFileSuffix.Name = "CPageFileSuffix"
        Me.CPageFileSuffix.Size = New System.Drawing.Size(38, 17)
        Me.CPageFileSuffix.TabIndex = 8
        Me.CPageFileSuffix.Text = ".html"
        '
        'CSetDefaults
        '
        Me.CSetDefaults.Location = New System.Drawing.Point(341, 99)
        Me.CSetDefaults.Name = "CSetDefaults"
        Me.CSetDefaults.Size = New System.Drawing.Size(96, 32)
        Me.CSetDefaults.TabIndex = 16
        Me.CSetDefaults.Text = "S&tandard"
        Me.CSetDefaults.UseVisualStyleBackColor = True
        '
        'CImageFileSuffix
        '
        Me.CImageFileSuffix.AutoSize = True
        Me.CImageFileSuffix.Location = New System.Drawing.Point(218, 214)
        Me.CImageFileSuffix.Name = "CImageFileSuffix"
        Me.CImageFileSuffix.Size = New System.Drawing.Size(31, 17)
        Me.CImageFileSuffix.TabIndex = 13
        Me.CImageFileSuffix.Text = ".jpg"
        '
        'FileNamesDialog
        '
        Me.AcceptButton = Me.COK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CCancel
        Me.ClientSize = New System.Drawing.Size(449, 286)
        Me.Controls.Add(Me.CSetDefaults)
        Me.Controls.Add(Me.CImageFileSuffix)
        Me.Controls.Add(Me.CPageFileSuffix)
        Me.Controls.Add(Me.CIndexFileSuffix)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CCssFilePrefix)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CCancel)
        Me.Controls.Add(Me.COK)
        Me.Controls.Add(Me.CImageFilePrefix)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.CHtmlFileSuffix)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CPageFilePrefix)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CIndexFilePrefix)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FileNamesDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dateinamen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents CIndexFilePrefix As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents CPageFilePrefix As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents CHtmlFileSuffix As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CImageFilePrefix As TextBox
    Friend WithEvents COK As Button
    Friend WithEvents CCancel As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents CCssFilePrefix As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents CIndexFileSuffix As Label
    Friend WithEvents CPageFileSuffix As Label
    Friend WithEvents CSetDefaults As Button
    Friend WithEvents CImageFileSuffix As Label
End Class
End Namespace
