' An about dialog that fills its title and labels from the application's assembly information when
' it loads, and opens the web or mail target behind a clicked logo or link.
Option Explicit On
Option Strict On

Public NotInheritable Class InfoDialog

    ''' <summary>
    ''' The version label shows the full version, then a date computed by counting Version.Build as
    ''' days after 1 January 2000. For example, build 100 gives 10 April 2000, printed in the
    ''' current culture's short date format.
    ''' </summary>
    Private Sub InfoDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Text of the dialog: 

        Dim AppName As String
        ' Determine application name:

        If My.Application.Info.Title <> "" Then
            ' A non-empty Title wins; otherwise the assembly name with any extension removed is
            ' used.
            AppName = My.Application.Info.Title
        Else
            ' If the application name is not specified,
            ' calculate it:

            AppName = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        ' Set the title of the dialog:
        Me.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, "Info über {0}", AppName)

        ' Set the product name:
        Me.LabelProductName.Text = " " & vbCrLf & My.Application.Info.ProductName & vbCrLf & " "

        ' Set the version number:

        Me.LabelVersion.Text = String.Format(System.Globalization.CultureInfo.CurrentCulture, _
                                             "Version {0} (Programmstand {1:d})", _
                                             My.Application.Info.Version.ToString, _
                                             New Date(2000, 1, 1).AddDays(My.Application.Info.Version.Build))
        ' Set the copyright:
        Me.LabelCopyright.Text = My.Application.Info.Copyright
    End Sub

    ''' <summary>
    ''' Only closes the form; no DialogResult is set here.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub FTCommunityLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FTCommunityLogo.Click
        ' Process.Start passes the address to the shell, which opens it with the default browser.
        Process.Start("http://www.ftcommunity.de/")
    End Sub

    Private Sub WebSiteLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebSiteLinkLabel.LinkClicked
        Process.Start("http://www.publisher-software.example/")
    End Sub

    Private Sub MailLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles MailLinkLabel.LinkClicked
        ' The mailto address opens a new message in the default mail client.
        Process.Start("mailto:contact@publisher-software.example")
    End Sub

End Class
