Imports Newtonsoft
Imports Microsoft.Win32
Imports System.IO
Imports System.Web

''' <summary>
''' Builds the web-service addresses from one host setting and reads the language and page details
''' from the kernel. It loads the list of services once into a cache shared by every instance. It
''' keeps an access token and an email encrypted in the current user's registry, under a path that
''' depends on which edition the kernel reports. CheckAccessToken and TransferDemoAccount read the
''' stored token, check the licence and call the account endpoints. CheckAccessToken can also open
''' login or registration dialogs, passing them this manager. Failures in registry reads, decryption
''' and requests are swallowed, and the token or email comes back as "".
''' </summary>
Public Class WebServicesManager
    ' The addresses all come from the one setting WebServicesHostname (My.Settings).
    Public Shared ReadOnly Property m_webServicesHostname As String
        Get
            Return My.Settings.WebServicesHostname
        End Get
    End Property
    Public Shared ReadOnly Property m_webCreatorRegisterUrl As String
        Get
            Return m_webServicesHostname & "/register/webcreator"
        End Get
    End Property
    Public Shared ReadOnly Property m_webServicesApiUrl As String
        Get
            Return m_webServicesHostname & "/api"
        End Get
    End Property
    ''' <summary>
    ''' Account endpoints sit under the /api base, so all of them follow the host setting: a host H
    ''' gives H/api/account/authenticate.
    ''' </summary>
    Public Shared ReadOnly Property m_authenticationUrl As String
        Get
            Return m_webServicesApiUrl & "/account/authenticate"
        End Get
    End Property
    Public Shared ReadOnly Property m_registeredAccessTokenUrl As String
        Get
            Return m_webServicesApiUrl & "/account/reg"
        End Get
    End Property
    Public Shared ReadOnly Property m_transferDemoAccountUrl As String
        Get
            Return m_webServicesApiUrl & "/account/transfer"
        End Get
    End Property
    ''' <summary>
    ''' Unlike the account endpoints, this one hangs directly off the host, not off /api.
    ''' </summary>
    Public Shared ReadOnly Property m_resetPasswordURL As String
        Get
            Return m_webServicesHostname & "/resetting/request"
        End Get
    End Property

    ' Constants
    Protected Const m_accessTokenRegistryKey As String = "WebServicesAccessToken"
    ''' <summary>
    ''' Value names under the path from GetRegisteryPath; both values are written encrypted with
    ''' m_crypto and m_encryptionKey, and read back through Decrypt with the same key.
    ''' </summary>
    Protected Const m_webserviceEmailRegistryKey As String = "WebServicesEmail"
    ''' <summary>
    ''' Shared by every Encrypt and Decrypt call; changing it makes already stored values fail to
    ''' decrypt, which the readers treat as "".
    ''' </summary>
    Protected Const m_encryptionKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    ' Services
    Private Shared m_servicesCache As List(Of ServiceJson)

    ' Attributes
    Private m_kernel As LMHypKernelWrp10.CLMKernel = Nothing
    ''' <summary>
    ''' Each instance has its own DES provider; the constructor assigns a fresh one again.
    ''' </summary>
    Private m_crypto As Crypto = New Crypto(Crypto.Providers.DES)

    ''' <summary>
    ''' Shared lock that guards the first load of the shared services cache across all instances and
    ''' threads.
    ''' </summary>
    Protected Shared ReadOnly m_syncLock As New Object()

    ''' <summary>
    ''' The kernel is only stored here; every registry path, language and licence lookup goes
    ''' through it, and the token and email readers return "" when it is Nothing.
    ''' </summary>
    Public Sub New(ByRef kernel As LMHypKernelWrp10.CLMKernel)
        m_kernel = kernel
        m_crypto = New Crypto(Crypto.Providers.DES)
    End Sub

    Public Function GetAppliactionLanguage() As String
        Dim sLang As String
        ' The kernel fills sLang through its output parameter.
        m_kernel.GetAppliactionLanguage(sLang)
        Return sLang
    End Function

    Public Function GetIsMobile() As Boolean
        Return m_kernel.isjQueryMobileVersion()
    End Function

    Public Function GetPageLanguage() As String
        Dim page As LMHypPageWRP10.CLMPage
        ' Looks up the kernel's current page by its object name and returns that page's
        ' WebResLang.
        m_kernel.GetObjectFromName(m_kernel.GetPageObjectName, page)
        Return page.WebResLang
    End Function

    ''' <summary>
    ''' Any failure, whether network or JSON, leaves the cache as it was (Nothing on first use), so
    ''' GetService tries again on its next call. The endpoint carries the application language at
    ''' load time, and once loaded the cache is not refreshed.
    ''' </summary>
    Private Sub UpdateServiceJson()
        Try
            Dim endPoint = m_webServicesApiUrl & "/services/" & GetAppliactionLanguage()
            Dim json = WebRequestHelper.GetRequest(endPoint)
            m_servicesCache = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of ServiceJson))(json)
        Catch

        End Try
    End Sub

    Public Function GetService(ByVal serviceName As String) As ServiceJson

        Dim service As ServiceJson

        ' Double-checked locking: the outer test skips the lock once the cache is loaded, and the
        ' inner test stops a thread that waited on the lock from fetching again.
        If IsNothing(m_servicesCache) Then
            SyncLock m_syncLock
                If IsNothing(m_servicesCache) Then
                    UpdateServiceJson()
                End If
            End SyncLock
        End If

        ' Returns Nothing when the load failed or no entry has that name; with duplicate names the
        ' first entry wins.
        If Not IsNothing(m_servicesCache) Then
            service = (From s In m_servicesCache Where s.name = serviceName).FirstOrDefault
        End If

        Return service

    End Function

    Public Function InjectAccessToken(ByVal url As String) As String
        Return AddParameterToUrl(url, "accessToken", getAccessToken)
    End Function

    Public Function InjectLocale(ByVal url As String) As String
        Return AddParameterToUrl(url, "_locale", GetAppliactionLanguage)
    End Function

    Public Function InjectPageLanguage(ByVal url As String) As String
        Return AddParameterToUrl(url, "pageLang", GetPageLanguage)
    End Function

    ''' <summary>
    ''' The separator depends on whether a query already exists: "a/b" with x=1 gives "a/b?x=1", and
    ''' "a/b?y=2" gives "a/b?y=2&amp;x=1". Name and value are appended exactly as given.
    ''' </summary>
    Public Function AddParameterToUrl(ByVal url As String, ByVal name As String, ByVal value As String) As String
        Dim delimiter As String = If(url.Contains("?"), "&", "?")
        Return url & delimiter & name & "=" & value
    End Function

    ''' <summary>
    ''' The edition decides the path, so each edition keeps its own token and email.
    ''' </summary>
    Protected Function GetRegisteryPath() As String

        ' Open our registry path
        If m_kernel.isjQueryMobileVersion Then
            Return "Software\DALSATIX\Mobile Creator 2\Configuration"
        End If

        Return "Software\DALSATIX\Web Creator Pro 7\Configuration"

    End Function

    ''' <summary>
    ''' Connected only means a stored token decrypts to a non-empty string; the server is not asked.
    ''' </summary>
    Public Function IsConnected() As Boolean
        Return getAccessToken <> ""
    End Function

    Public Sub RemoveAccessToken()
        Using regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(GetRegisteryPath, True)
            If (regkey Is Nothing) Then Return
            ' A missing value comes back as Nothing, which VB compares equal to "", so DeleteValue
            ' runs only when a value exists.
            If regkey.GetValue(m_accessTokenRegistryKey) <> "" Then
                regkey.DeleteValue(m_accessTokenRegistryKey)
            End If
        End Using
    End Sub

    Public Function SetAccessToken(ByVal accessToken As String) As String
        ' Precondition: the configuration key must already exist, because OpenSubKey does not
        ' create it.
        Using regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(GetRegisteryPath, True)
            regkey.SetValue(m_accessTokenRegistryKey, m_crypto.Encrypt(accessToken, m_encryptionKey))
        End Using
    End Function

    Public Function SetWebserviceEmail(ByVal email As String) As String
        Using regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(GetRegisteryPath, True)
            regkey.SetValue(m_webserviceEmailRegistryKey, m_crypto.Encrypt(email, m_encryptionKey))
        End Using
    End Function

    ''' <summary>
    ''' Reads the stored token and, if there is one, deletes it from the registry before anything
    ''' else. When the licence check flags the licence, it sends serial, activation key and old
    ''' token to the transfer endpoint. It returns the new accessToken, or the old token if the
    ''' response lacks one. The result is not written back here.
    ''' </summary>
    Public Function TransferDemoAccount() As String
        Dim token As String = ""
        Try
            If Not m_kernel Is Nothing Then
                Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(GetRegisteryPath, True)
                Try
                    token = m_crypto.Decrypt(key.GetValue(m_accessTokenRegistryKey), m_encryptionKey)
                Catch
                    ' Invalid access token, keep going as if ""
                End Try
                If (token <> "") Then
                    RemoveAccessToken()
                    Dim licenceInvalid As Boolean
                    Dim licence As LMHypAppWRP10.CLMLicence = VBHelpers.GetLicence(m_kernel)
                    ' The flag is set when IsValid(0) returns non-zero; only then are the transfer
                    ' and registration requests made.
                    licenceInvalid = (licence.IsValid(0) <> 0)
                    If licenceInvalid Then
                        Dim serialNumber As String = licence.GetSerialNumber
                        Dim activationKey As String = licence.GetActivationKey
                        ' Path form is H/api/account/transfer/serial/activationKey/token.
                        Dim endPoint = m_transferDemoAccountUrl & "/" & serialNumber & "/" & activationKey & "/" & token
                        Dim json = WebRequestHelper.GetRequest(endPoint)
                        Dim data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(json)
                        If data IsNot Nothing AndAlso data.ContainsKey("accessToken") Then
                            token = data("accessToken")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' No reg entry, registration is probably required
        End Try
        Return token
    End Function

    ''' <summary>
    ''' Returns the stored token if it decrypts to non-empty; otherwise runs the licence check and
    ''' the dialogs below. Any exception, such as a missing registry key, ends the flow with "".
    ''' </summary>
    Public Function CheckAccessToken() As String
        Dim token As String = ""
        Try
            If Not m_kernel Is Nothing Then
                Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(GetRegisteryPath, True)
                Try
                    token = m_crypto.Decrypt(key.GetValue(m_accessTokenRegistryKey), m_encryptionKey)
                Catch
                    ' Invalid access token, keep going as if ""
                End Try
                If (token = "") Then
                    Dim url As String = ""
                    Dim licenceInvalid As Boolean
                    Dim licence As LMHypAppWRP10.CLMLicence = VBHelpers.GetLicence(m_kernel)
                    licenceInvalid = (licence.IsValid(0) <> 0)
                    If licenceInvalid Then
                        Dim sSerialNumber As String = licence.GetSerialNumber
                        Dim sActivationKey As String = licence.GetActivationKey
                        ' Path form is H/api/account/reg/serial/activationKey.
                        url = m_registeredAccessTokenUrl & "/" & sSerialNumber & "/" & sActivationKey
                        Dim json = WebRequestHelper.GetRequest(url)
                        Dim data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(json)

                        ' An email in the response means the server knows this licence; the email
                        ' is stored before the login form, which receives this manager, opens. The
                        ' token comes from the form only when the user confirms with OK.
                        If data IsNot Nothing AndAlso data.ContainsKey("email") Then
                            Dim email = data("email")
                            SetWebserviceEmail(email)
                            Dim loginDialog As New WebServiceLoginForm(Me)
                            If loginDialog.ShowDialog() = DialogResult.OK Then
                                token = loginDialog.GetAccessToken()
                            End If
                            loginDialog.Dispose()
                        Else
                            ' With no email returned, the register form is shown, then the same
                            ' request is repeated to see whether registration now yields an email.
                            ' If it still does not, the token stays "".
                            Dim registerDialog As New WebServiceRegisterForm(Me, sSerialNumber, sActivationKey)
                            registerDialog.ShowDialog()
                            registerDialog.Dispose()

                            json = WebRequestHelper.GetRequest(url)
                            data = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(json)
                            Dim email As String = ""

                            If data IsNot Nothing AndAlso data.ContainsKey("email") Then
                                email = data("email")
                            End If

                            If email <> "" Then
                                SetWebserviceEmail(email)
                                Dim loginDialog As New WebServiceLoginForm(Me)
                                If loginDialog.ShowDialog() = DialogResult.OK Then
                                    token = loginDialog.GetAccessToken()
                                End If
                                loginDialog.Dispose()
                            End If
                        End If
                    Else
                        ' On this path the token is not taken from the dialog: after OK it is read
                        ' back from the registry, so it counts only if it was stored there.
                        Dim dialog As New WebServiceLoginOrRegisterForm(Me)
                        Dim dr As DialogResult = dialog.ShowDialog()
                        dialog.Dispose()
                        If dr = DialogResult.OK Then token = getAccessToken()
                    End If
                End If
            End If
        Catch ex As Exception
            ' No reg entry, registration is probably required
        End Try
        Return token
    End Function

    ''' <summary>
    ''' A missing key makes GetValue throw inside the inner Try, so the result is "" in the same way
    ''' as for a value that fails to decrypt.
    ''' </summary>
    Public Function getEmail() As String
        Dim email As String = ""
        Try
            If Not m_kernel Is Nothing Then
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(GetRegisteryPath, True)
                    Try
                        email = m_crypto.Decrypt(key.GetValue(m_webserviceEmailRegistryKey), m_encryptionKey)
                    Catch
                        ' Invalid email, keep going as if ""
                    End Try
                End Using
            End If
        Catch ex As Exception
            ' No reg entry, registration is probably required
        End Try
        Return email
    End Function

    ''' <summary>
    ''' Same read pattern as getEmail; IsConnected, InjectAccessToken and the login-or-register path
    ''' all rely on this returning "" rather than throwing.
    ''' </summary>
    Public Function getAccessToken() As String
        Dim token As String = ""
        Try
            If Not m_kernel Is Nothing Then
                Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(GetRegisteryPath, True)
                    Try
                        token = m_crypto.Decrypt(key.GetValue(m_accessTokenRegistryKey), m_encryptionKey)
                    Catch
                        ' Invalid access token, keep going as if ""
                    End Try
                End Using
            End If
        Catch ex As Exception
            ' No reg entry, registration is probably required
        End Try
        Return token
    End Function

End Class
