Imports Microsoft.Win32

''' <summary>
''' Each small dialog is run modally through TestHost, and each test has its own registry base and
''' folder.
''' </summary>
Public Class SmallDialogsTests
    Implements IDisposable

    Private ReadOnly m_host As New TestHost()

    Public Sub Dispose() Implements IDisposable.Dispose
        m_host.Dispose()
    End Sub

    <Fact>
    Public Sub UrlShowsTheBranchLinkAndEnterConfirmsIt()
        Dim dialog As New FormURL(m_host.Kernel)
        ' A full address in LinkTo is shown as is; Enter goes through ProcessDialogKey, confirms
        ' and sets blnOkPressed.
        dialog.SetBranch(New LMHypKernelWrp10.CLMBranch With {.LinkTo = "https://example.com/a.html"})

        Assert.Equal(DialogResult.OK, m_host.Run(dialog, Sub() TestHost.Key(dialog, Keys.Enter)))
        Assert.Equal("https://example.com/a.html", dialog.txtURL.Text)
        Assert.True(dialog.blnOkPressed)
    End Sub

    <Fact>
    Public Sub UrlPutsHttpBeforeAWwwAddress()
        Dim dialog As New FormURL(m_host.Kernel)
        dialog.SetBranch(New LMHypKernelWrp10.CLMBranch With {.LinkTo = "contact.html"})
        Assert.Equal("", dialog.txtURL.Text)

        Assert.Equal(DialogResult.OK, m_host.Run(dialog,
            Sub() dialog.txtURL.Text = "www.example.com",
            Sub() dialog.butOK.PerformClick()))
        Assert.Equal("http://www.example.com", dialog.txtURL.Text)
    End Sub

    <Fact>
    Public Sub UrlRefusesTextThatIsNoLinkAndEscapeCancels()
        Dim dialog As New FormURL(m_host.Kernel)

        ' The refused text leaves the dialog open once the box is answered, and Escape then
        ' cancels.
        Dim result = m_host.Run(dialog,
            Sub() dialog.txtURL.Text = "contact",
            Sub() dialog.butOK.PerformClick(),
            Sub() Assert.True(dialog.Visible),
            Sub() TestHost.Key(dialog, Keys.Escape))

        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal(New String() {"This is not a link. Type an address such as http://www.example.com/ or a path such as pages/contact.html."}, m_host.Messages)
    End Sub

    <Fact>
    Public Sub DeltaGivesTheChosenPublication()
        ' The output folder exists, so the choice of changes only is enabled; choosing it and
        ' pressing Enter gives Yes, while with a missing folder it is disabled and Escape gives
        ' No.
        Dim delta As New ComDelta With {.DeltaOutputPath = m_host.Folder}
        Dim dialog As New FormDelta("en", delta, m_host.Kernel)

        Dim result = m_host.Run(dialog,
            Sub()
                Assert.True(dialog.radDelta.Enabled)
                dialog.radDelta.Checked = True
                TestHost.Key(dialog, Keys.Enter)
            End Sub)

        Assert.Equal(DialogResult.Yes, result)
        Assert.Equal("Only the changes", dialog.radDelta.Text)
    End Sub

    <Fact>
    Public Sub DeltaWithoutItsFolderOffersNoChangesOnly()
        Dim delta As New ComDelta With {.DeltaOutputPath = Path.Combine(m_host.Folder, "missing")}
        Dim dialog As New FormDelta("en", delta, m_host.Kernel)

        Assert.Equal(DialogResult.No, m_host.Run(dialog,
            Sub() Assert.False(dialog.radDelta.Enabled),
            Sub() TestHost.Key(dialog, Keys.Escape)))
    End Sub

    <Fact>
    Public Sub TipKeepsDontShowAgainFromOneOpeningToTheNext()
        ' Checking the box and pressing No writes 1 under Environnement in the test's registry
        ' base, and a new dialog reads it back as checked.
        Dim tip As New FormDYK_Eye(m_host.Kernel)
        Assert.Equal(DialogResult.No, m_host.Run(tip,
            Sub()
                Assert.Equal(New Size(48, 48), tip.PictureBox1.Image.Size)
                Assert.False(tip.chkDontShow.Checked)
                tip.chkDontShow.Checked = True
                tip.butNo.PerformClick()
            End Sub))

        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(m_host.Kernel.RegKeyBase & "Environnement")
            Assert.Equal(1, key.GetValue("NePasAfficherInfoOeil"))
        End Using
        Dim again As New FormDYK_Eye(m_host.Kernel)
        m_host.Run(again, Sub() Assert.True(again.chkDontShow.Checked), Sub() again.butNo.PerformClick())
    End Sub

    <Fact>
    Public Sub SwatchEditorOpensWithItsIcon()
        Dim editor As New FormSwatchEdit()
        Assert.Equal(DialogResult.Cancel, m_host.Run(editor, Sub() Assert.NotNull(editor.Icon), Sub() editor.Close()))
    End Sub

    <Fact>
    Public Sub WebServicesBrowserSetsTheBrowserEmulationOfTheProgram()
        ' After the browser window closes, the value for the test program's file name is read from
        ' the current user's key; that key lies outside the test's registry base, so TestHost does
        ' not delete it.
        Dim browser As New FormWebServicesBrowser("http://127.0.0.1/")
        Assert.Equal(DialogResult.Cancel, m_host.Run(browser, Sub() browser.Close()))

        Dim program As String = Path.GetFileName(Process.GetCurrentProcess().MainModule.FileName)
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION")
            Assert.Equal(9000, key.GetValue(program))
        End Using
    End Sub
End Class
