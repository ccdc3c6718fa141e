Imports Microsoft.Win32

''' <summary>
''' Drives the login, choice and registration forms and WebServicesManager against a local server,
''' with the manager's registry values saved before each test and restored after it.
''' </summary>
Public Class WebServicesTests
    Implements IDisposable

    ''' <summary>
    ''' Supplies the kernel the manager is built on and runs forms through Run, which takes the form
    ''' and then the steps to perform on it in order, and returns a dialog result.
    ''' </summary>
    Private ReadOnly m_host As New TestHost()
    Private ReadOnly m_server As New WebServicesServer(WebRequestHelperTests.FreePort())
    Private ReadOnly m_manager As WebServicesManager
    ''' <summary>
    ''' Holds the values found under the manager's key at the start, or Nothing for a name that was
    ''' absent, so Dispose knows whether to restore a value or delete it.
    ''' </summary>
    Private ReadOnly m_storedValues As New Dictionary(Of String, Object)
    Private Shared ReadOnly StoredValueNames As String() = {"WebServicesAccessToken", "WebServicesEmail"}

    Public Sub New()
        ' Points the hostname setting at this instance's server before the manager is built; the
        ' reset link checked below begins with this URL.
        LMWebCreatorKernelRes10.My.MySettings.Default("WebServicesHostname") = m_server.Url
        m_manager = New WebServicesManager(m_host.Kernel)
        ' The host's installer makes the manager's key; each test starts with no token and no email,
        ' and Dispose puts back what the user had stored there.
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath())
            For Each name As String In StoredValueNames
                m_storedValues(name) = key.GetValue(name)
                ' Passing False keeps DeleteValue from throwing when the value is already absent.
                key.DeleteValue(name, False)
            Next
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_server.Stop()
        m_host.Dispose()
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath())
            For Each name As String In StoredValueNames
                ' Nothing means no value was stored before the test, so whatever the test wrote is
                ' removed rather than left behind.
                If m_storedValues(name) Is Nothing Then
                    key.DeleteValue(name, False)
                Else
                    key.SetValue(name, m_storedValues(name))
                End If
            Next
        End Using
    End Sub

    Private Function RegistryPath() As String
        ' Calls the manager's non-public GetRegisteryPath by reflection so the tests open the same
        ' key the manager uses; the Object result is converted to String on return.
        Return GetType(WebServicesManager).GetMethod("GetRegisteryPath", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m_manager, Nothing)
    End Function

    ' What the registration page does when its form is sent.
    Private Sub RegisterAccount(ByVal email As String, ByVal password As String)
        ' The response is ignored; only the account existing on the server matters to the later
        ' login.
        WebRequestHelper.PostRequest(WebServicesManager.m_webCreatorRegisterUrl, New Dictionary(Of String, Object) From {{"email", email}, {"password", password}})
    End Sub

    ''' <summary>
    ''' Fills in the password and clicks the button, as a user would.
    ''' </summary>
    Private Sub LogInWith(ByVal login As WebServiceLoginForm, ByVal password As String)
        login.PasswordTextBox.Text = password
        login.LoginButton.PerformClick()
    End Sub

    <Fact>
    Public Sub LoginStoresTheTokenEncryptedAndLogoutRemovesIt()
        RegisterAccount("ann@example.com", "secret")
        Dim login As New WebServiceLoginForm(m_manager)

        ' A correct login closes the form with OK.
        Assert.Equal(DialogResult.OK, m_host.Run(login,
            Sub() login.EmailTextBox.Text = "ann@example.com",
            Sub() LogInWith(login, "secret")))

        Assert.True(m_manager.IsConnected())
        Assert.Equal(login.GetAccessToken(), m_manager.getAccessToken())
        Assert.Equal("ann@example.com", m_manager.getEmail())
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegistryPath())
            ' The raw registry value must not contain the token text, so this stored value is not
            ' the plain token.
            Assert.DoesNotContain(login.GetAccessToken(), key.GetValue("WebServicesAccessToken").ToString())
        End Using

        Dim again As New WebServiceLoginForm(m_manager)
        ' A new form on the same manager finds the stored login: the email is already filled in,
        ' and logging out brings the login button back.
        m_host.Run(again,
            Sub()
                Assert.Equal("ann@example.com", again.EmailTextBox.Text)
                again.LogoutButton.PerformClick()
                Assert.True(again.LoginButton.Visible)
            End Sub,
            Sub() again.Close())
        Assert.False(m_manager.IsConnected())
    End Sub

    <Fact>
    Public Sub AWrongPasswordShowsTheServerMessageInRed()
        RegisterAccount("ann@example.com", "secret")
        Dim login As New WebServiceLoginForm(m_manager)

        ' A refused login leaves the form open, so the result is Cancel only because the last step
        ' closes it; before that, the label must show the server's message in red.
        Assert.Equal(DialogResult.Cancel, m_host.Run(login,
            Sub() login.EmailTextBox.Text = "ann@example.com",
            Sub() LogInWith(login, "wrong"),
            Sub()
                Assert.Equal("Invalid email or password.", login.feedbackLabel.Text)
                Assert.Equal(Color.Red, login.feedbackLabel.ForeColor)
            End Sub,
            Sub() login.Close()))
        Assert.False(m_manager.IsConnected())
    End Sub

    <Fact>
    Public Sub ForgotPasswordShowsTheResetLinkThenReturns()
        Dim login As New WebServiceLoginForm(m_manager)

        m_host.Run(login,
            Sub()
                ' Forgetting the password swaps the password field for a reset link built from the
                ' server URL with the en locale, and Return swaps them back.
                login.buttonForgetPassword.PerformClick()
                Assert.True(login.LinkLabelReset.Visible)
                Assert.Equal(m_server.Url & "/resetting/request?_locale=en", login.LinkLabelReset.Text)
                login.ButtonReturn.PerformClick()
                Assert.True(login.PasswordTextBox.Visible)
                Assert.False(login.LinkLabelReset.Visible)
            End Sub,
            Sub() login.Close())
        ' The link must also be served: fetching it returns the reset page.
        Assert.Contains("Reset your password", WebRequestHelper.GetRequest(login.LinkLabelReset.Text))
    End Sub

    <Fact>
    Public Sub LoginOrRegisterClosesWithOkAfterTheLoginAndOpensTheRegistration()
        RegisterAccount("ann@example.com", "secret")
        Dim choice As New WebServiceLoginOrRegisterForm(m_manager)
        ' Connexion opens a login form on top; the Function step checks that it exists before the
        ' steps that type into it, and a successful login closes the choice form with OK.
        Assert.Equal(DialogResult.OK, m_host.Run(choice,
            Sub() choice.ConnexionButton.PerformClick(),
            Function() TestHost.Top(Of WebServiceLoginForm)() IsNot Nothing,
            Sub() TestHost.Top(Of WebServiceLoginForm)().EmailTextBox.Text = "ann@example.com",
            Sub() LogInWith(TestHost.Top(Of WebServiceLoginForm)(), "secret")))

        Dim other As New WebServiceLoginOrRegisterForm(m_manager)
        Dim registrationOpened As Boolean
        m_host.Run(other,
            Sub() other.RegisterButton.PerformClick(),
            Function() TestHost.Top(Of WebServiceRegisterForm)() IsNot Nothing,
            Sub()
                registrationOpened = True
                TestHost.Top(Of WebServiceRegisterForm)().Close()
            End Sub)
        Assert.True(registrationOpened)
        ' Opening the registration hides the choice form, which is still hidden after the
        ' registration is closed.
        Assert.False(other.Visible)
    End Sub

    <Fact>
    Public Sub RegistrationOpensItsBrowserOverTheWholeDialog()
        ' Under Mono the browser has no engine and keeps no address: only the dialog is seen.
        Dim registration As New WebServiceRegisterForm(m_manager, "SN-1", "KEY-1")

        ' Single throws unless the form holds exactly one WebBrowser.
        Assert.Equal(DialogResult.Cancel, m_host.Run(registration,
            Sub() Assert.Equal(DockStyle.Fill, registration.Controls.OfType(Of WebBrowser)().Single().Dock),
            Sub() registration.Close()))
    End Sub

    <Fact>
    Public Sub AccountCheckReturnsAStoredTokenElseAsksForTheLogin()
        RegisterAccount("ann@example.com", "secret")
        Dim token As String = Nothing
        ' With no stored token, CheckAccessToken shows the choice dialog and then the login; a
        ' plain Form hosts the call, and the last step sets OK on the top form so that Run returns
        ' OK.
        Assert.Equal(DialogResult.OK, m_host.Run(New Form(),
            Sub() token = m_manager.CheckAccessToken(),
            Function() TestHost.Top(Of WebServiceLoginOrRegisterForm)() IsNot Nothing,
            Sub() TestHost.Top(Of WebServiceLoginOrRegisterForm)().ConnexionButton.PerformClick(),
            Function() TestHost.Top(Of WebServiceLoginForm)() IsNot Nothing,
            Sub() TestHost.Top(Of WebServiceLoginForm)().EmailTextBox.Text = "ann@example.com",
            Sub() LogInWith(TestHost.Top(Of WebServiceLoginForm)(), "secret"),
            Sub() TestHost.Top(Of Form)().DialogResult = DialogResult.OK))

        Assert.NotEmpty(token)
        Assert.Equal(m_manager.getAccessToken(), token)
        ' Once stored, the same token comes back from a second call.
        Assert.Equal(token, m_manager.CheckAccessToken())
    End Sub

    <Fact>
    Public Sub TransferWithTheRefusedLicenceRemovesAndReturnsTheStoredToken()
        m_manager.SetAccessToken("demo-token")

        ' The token stored just before is returned, and afterwards the manager is no longer
        ' connected.
        Assert.Equal("demo-token", m_manager.TransferDemoAccount())
        Assert.False(m_manager.IsConnected())
    End Sub

    <Fact>
    Public Sub ServicesAreFetchedForTheLanguageAndUrlsTakeTheirParameters()
        m_manager.SetAccessToken("tok")
        m_host.Kernel.Page.WebResLang = "de"

        Assert.Equal("forms", m_manager.GetService("forms").name)
        ' An unknown name yields Nothing rather than an error.
        Assert.Null(m_manager.GetService("missing"))
        ' Each Inject call appends one parameter, the first with ? and the rest with &: the token
        ' set above, then locale en, then pageLang taken from WebResLang, de here.
        Assert.Equal("http://a.example/x?accessToken=tok&_locale=en&pageLang=de",
                     m_manager.InjectPageLanguage(m_manager.InjectLocale(m_manager.InjectAccessToken("http://a.example/x"))))
    End Sub
End Class
