Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports spintarget

' The licence requests go to the licence-server stand-in of stubs/, run here on a free local port.
Public Class LicenceTests
    Implements IDisposable

    Private Shared ReadOnly mServer As String = StartServer()
    Private ReadOnly mRequests As New StringWriter()
    Private ReadOnly mConsole As TextWriter = Console.Out

    Private Shared Function StartServer() As String
        ' Port 0 lets the system pick a free port; the probe is stopped at once so the server can
        ' bind that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As String = CType(probe.LocalEndpoint, IPEndPoint).Port.ToString()
        probe.Stop()
        ' A background thread, so the server's endless GetContext loop does not keep the test
        ' process alive.
        Dim server As New Threading.Thread(Sub() LicenceServer.Main({port})) With {.IsBackground = True}
        server.Start()
        ' Gives the listener time to start before the first test sends a request.
        Threading.Thread.Sleep(500)
        Return "http://127.0.0.1:" & port & "/API/"
    End Function

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with the server URL set, no
    ''' stored licence, an empty request log and an empty Boxes list.
    ''' </summary>
    Public Sub New()
        My.MySettings.Default("serveurLicence") = mServer
        My.MySettings.Default.licence = ""
        Console.SetOut(mRequests)
        StartCloser()
    End Sub

    ''' <summary>
    ''' Restores the real console and clears the licence, so a key saved by one test cannot reach
    ''' the next.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(mConsole)
        My.MySettings.Default.licence = ""
    End Sub

    <Fact>
    Public Sub Hardware_ID_is_read_from_this_machine_the_same_each_time()
        Dim id As String = ModuleLicence.GetHardwareID()
        Assert.NotEqual("ERROR_HWID", id)
        Assert.Equal(id, ModuleLicence.GetHardwareID())
    End Sub

    <Fact>
    Public Sub Key_is_16_characters_tied_to_the_hardware_ID()
        Dim key As String = ModuleLicence.GenererCle("MB-CPU-DISK")
        Assert.Equal(16, key.Length)
        Assert.Equal(key, ModuleLicence.GenererCle("MB-CPU-DISK"))
        Assert.NotEqual(key, ModuleLicence.GenererCle("MB-CPU-DISK2"))
    End Sub

    <Fact>
    Public Sub Online_check_without_a_stored_licence_is_refused_without_a_request()
        ' With an empty stored licence, the check returns False without contacting the server, so
        ' the log stays empty.
        Assert.False(ModuleLicence.checkLIcence())
        Assert.Equal("", mRequests.ToString())
    End Sub

    <Fact>
    Public Sub Online_check_of_a_revoked_licence_is_refused()
        My.MySettings.Default.licence = "NOT-A-KEY"
        Assert.False(ModuleLicence.checkLIcence())
        ' The server prints fields in the order they were posted, so this also checks that licence
        ' comes before appName.
        Assert.Contains("/API/check_license.php licence=NOT-A-KEY, appName=spintarget", mRequests.ToString())
        ' The revoked answer leads to no message box.
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub Licence_request_posts_the_form_and_shows_the_refusal()
        Dim dialog As New FrmDemandeLicence()
        dialog.txtNom.Text = "Dupont"
        dialog.txtPrenom.Text = "Jean"
        dialog.txtMail.Text = ""
        ' With an empty mail, the click shows a box titled spintarget and sends nothing.
        Raise(dialog.BtnEnvoyer, "OnClick", EventArgs.Empty)
        Assert.Equal({"spintarget"}, Boxes)
        Assert.Equal("", mRequests.ToString())

        Assert.False(ModuleLicence.EnvoyerDemandeDemarrage("Dupont", "Jean", "jean@dupont.fr"))
        ' Boxes keeps the first title, so the "NOT FOR SALE" answer adds the "LICENCE EXPIREE" box
        ' after it.
        Assert.Equal({"spintarget", "LICENCE EXPIREE"}, Boxes)
        Dim request As String = mRequests.ToString()
        Assert.Contains("/API/generate_license.php nom=Dupont, prenom=Jean, email=jean@dupont.fr, hardwareID=", request)
        Assert.DoesNotContain("ERROR_HWID", request)
        Assert.Contains("appName=spintarget", request)
    End Sub

    <Fact>
    Public Sub A_wrong_key_is_refused_and_not_saved()
        Dim dialog As New FrmDemandeLicence()
        dialog.TextBoxCleSaisie.Text = "0000000000000000"
        ' A 16-character key that does not match gives an "Erreur" box, leaves the dialog open and
        ' saves nothing.
        Raise(dialog.BtnValiderCle, "OnClick", EventArgs.Empty)
        Assert.Equal({"Erreur"}, Boxes)
        Assert.Equal(DialogResult.None, dialog.DialogResult)
        Assert.Equal("", My.MySettings.Default.licence)
    End Sub
End Class
