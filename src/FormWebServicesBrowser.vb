' Hosts a WebBrowser control and, before any navigation, records a per-user browser emulation mode
' for the running executable's file name. The mode is derived from the installed Internet Explorer
' version. The constructor applies this setting first, then opens the optional URL.
Imports Microsoft.Win32
Imports System.Diagnostics
Imports System.IO
Imports System.Security

Public Class FormWebServicesBrowser
    Sub New(Optional ByVal url As String = "")

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetBrowserEmulationMode()
        ' The default empty string means the form opens without loading a page.
        If Not url = "" Then
            Me.WebBrowser1.Navigate(url)
        End If


    End Sub

    Const InternetExplorerRootKey As String = "Software\Microsoft\Internet Explorer"

    Private Sub SetBrowserFeatureControlKey(ByVal feature As String, ByVal appName As String, ByVal value As UInt32)
        ' CreateSubKey opens the feature key under the current user, or creates it if it is
        ' absent.
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(
                              "Software\Microsoft\Internet Explorer\Main\FeatureControl\" & feature,
                              RegistryKeyPermissionCheck.ReadWriteSubTree)
        key.SetValue(appName, value, RegistryValueKind.DWord)
        key.Close()
    End Sub

    Private Sub SetBrowserEmulationMode()
        Dim fileName As String = Path.GetFileName(Process.GetCurrentProcess().MainModule.FileName)

        ' Webpages containing standards-based IE7 or IE8+ !DOCTYPE directive are displayed in IE9 Standards mode.
        Dim mode As UInt32 = 9000

        Try
            Dim ieKey As RegistryKey = Registry.LocalMachine.OpenSubKey(InternetExplorerRootKey)
            If ieKey IsNot Nothing Then
                ' svcVersion is preferred over Version; for example "11.0.9600" gives 11, so the
                ' mode becomes 11000.
                Dim version As String = CStr(If(ieKey.GetValue("svcVersion", Nothing) IsNot Nothing, ieKey.GetValue("svcVersion", Nothing), ieKey.GetValue("Version", Nothing)))
                If Not version Is Nothing Then
                    Dim dotIndex As Integer
                    Dim versionCode As Integer = 0
                    dotIndex = version.IndexOf(".")
                    ' A version with no dot, or with a non-numeric leading part, leaves
                    ' versionCode at 0, so the mode stays 9000.
                    If dotIndex > -1 Then
                        Integer.TryParse(version.Substring(0, dotIndex), versionCode)
                    End If
                    If versionCode > 0 Then
                        mode = CType(versionCode * 1000, UInt32)
                    End If
                End If
                ieKey.Close()
            End If
        Catch ex As SecurityException
        Catch ex As UnauthorizedAccessException
        End Try

        ' Written even when reading the version failed, using the 9000 default.
        SetBrowserFeatureControlKey("FEATURE_BROWSER_EMULATION", fileName, mode)
    End Sub

End Class
