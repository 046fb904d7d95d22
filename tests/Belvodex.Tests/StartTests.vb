Imports System.Windows.Forms
Imports Belvodex
Imports Xunit

Public Class StartTests

    ' J1: on a new database the console opens with its panes, refuses the registration (free
    ' version) and offers the account wizard, whose account then shows in the accounts list.
    <Fact>
    Public Sub FirstStartRefusesRegistrationAndAddsAnAccountThroughTheWizard()
        Dim answer As Func(Of Form, Boolean) =
            Function(f)
                If TypeOf f Is Register Then
                    CType(f, Register).txt_registrationcode.Text = "1234-5678"
                    Return ConsoleHost.Click(f, "OK")
                End If
                If f.Text = "Confirm ..." Then Return ConsoleHost.Click(f, "Yes")
                Dim wizard = TryCast(f, frm_AccountWizard)
                If wizard Is Nothing Then Return False
                wizard.txt_description.Text = "Home" : wizard.txt_fromname.Text = "Ann" : wizard.txt_fromemail.Text = "ann@example.org"
                wizard.btn_next.PerformClick()
                wizard.txt_popserver.Text = "127.0.0.1" : wizard.txt_username.Text = "ann" : wizard.txt_password.Text = "pw"
                wizard.btn_next.PerformClick()
                wizard.txt_smtpserver.Text = "127.0.0.1"
                ConsoleHost.Later(wizard, AddressOf wizard.btn_next.PerformClick)
                Return True
            End Function
        Dim settings As New Dictionary(Of String, String) From {{"AccountWizardRun", "False"}}
        Using host As New ConsoleHost(settings, answer)
            Assert.True(IO.File.Exists(IO.Path.Combine(ConsoleHost.Folder, "belvodex.mdb")))
            Assert.Contains(host.Seen, Function(s) s.StartsWith("Register:"))
            Assert.Contains(host.Seen, Function(s) s = "MessageBoxForm:Notice ...") ' the refused code
            Assert.False(general.registered)
            Assert.True(host.Main.UltraToolbarsManager1.Tools("mnu_register").SharedProps.Enabled)
            Assert.Equal(1, host.Main.serverlist.Items.Count)
            Assert.Equal("Home", host.Main.serverlist.Items(0).SubItems(1).Text)
            Assert.Equal("Validation Queue", host.Main.WindowDockingArea1.Pane.Panes(0).Text)
            Assert.True(host.Main.WindowDockingArea1.Pane.Panes(0).IsActive)
            Assert.Equal(12, CInt(host.Main.Ds_Process1.SetupInformation.Rows(0)("Version")))
        End Using
    End Sub

End Class
