' Shows a window of link buttons that open web addresses in the default browser. The link Click
' handler uses the clicked Button's Name as the key into a fixed name-to-URL table, hands the URL
' to the shell, and then closes the window. The exit handler only closes it.
Namespace ICQA
Partial Public Class LinksWindow
    ' Maps each Button’s Name to its URL
    Private ReadOnly urlMap As New Dictionary(Of String, String) From {
            {"Link1", "https://rdc-allocation-ui.apps.example/?code=YOUR_ACCESS_CODE"},
            {"Link2", "https://customeraccount.apps.example"},
            {"Link3", "https://ibot.apps.example"},
            {"Link4", "https://lorpui.apps.example/Home.html"},
            {"Link5", "https://preauthen.apps.example"},
            {"Link6", "https://orders.apps.example"},
            {"Link16", "https://optimus.apps.example"},
            {"Link7", "https://supplierhub.apps.example/"},
            {"Link8", "https://rope.apps.example"},
            {"Link9", "https://app.smartaccess.io/"},
            {"Link10", "https://access.apps.example"},
            {"Link11", "https://rdc-toolbox.apps.example"},
            {"Link12", "https://transportation.apps.example/trex/"},
            {"Link13", "https://app.withvector.com/activity"},
            {"Link14", "https://rdc-wms.apps.example:30001"},
            {"Link15", "https://workbench.apps.example/"}
        }

    Public Sub New()
        ' Ensures the XAML UI is initialized
        InitializeComponent()
    End Sub

    Private Sub Link_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Handle click on any link Button.
        Dim btn = TryCast(sender, System.Windows.Controls.Button)
        ' Only Button senders are handled; anything else returns early and leaves the window open.
        If btn Is Nothing Then Return

        Dim key = btn.Name
        Dim url As String = ""
        ' Lookup is by exact Name, and a missing key or a blank URL counts as unset.
        If urlMap.TryGetValue(key, url) AndAlso Not String.IsNullOrWhiteSpace(url) Then
            Try
                ' UseShellExecute lets the shell open the URL in the default browser instead of
                ' running it as a program.
                Process.Start(New ProcessStartInfo() With {
                        .FileName = url,
                        .UseShellExecute = True
                    })
            Catch ex As Exception
                System.Windows.MessageBox.Show("Failed to open URL: " & ex.Message)
            End Try
        Else
            System.Windows.MessageBox.Show("URL not set for " & btn.Content.ToString())
        End If
        ' This runs after success, failure or a missing URL, so every handled click closes the
        ' window.
        Me.Close()
    End Sub

    Private Sub Exit_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.Close()
    End Sub


End Class
End Namespace
