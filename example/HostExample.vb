' A short example that plays the host program's part and no more: it makes the stand-in kernel
' (stubs/HostStandIn), opens what the command line names and prints what the host reads back.
'
'   HostExample.exe <folder> <command> [argument]
'
' The kernel's projects folder is <folder>/Projects and its page folder (ScnPath) is <folder>.
' The web-services address is App.config's: the stand-in server of stubs/ is started there.
Imports System.Reflection
Imports Microsoft.Win32

Module HostExample
    Private ReadOnly m_kernel As New CLMKernel()

    Public Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.WriteLine("HostExample <folder> newproject|newfeature|templatecreator|url|delta|tip|swatch|browser|account|login|loginorregister|register|snapshot [argument]")
            Return
        End If
        Dim folder As String = Path.GetFullPath(args(0))
        Dim argument As String = If(args.Length > 2, args(2), "")
        Directory.CreateDirectory(Path.Combine(folder, "Projects"))
        Directory.CreateDirectory(Path.Combine(folder, "temp"))
        m_kernel.SetOpenFileInitialDirectory("Path_Projects", Path.Combine(folder, "Projects") & "\")
        m_kernel.ApplicationData("StyleLibrary") = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "StyleLibrary")
        m_kernel.ApplicationData("ProjectDirectory") = "Projects"
        m_kernel.ScnPath = folder & "\"
        Dim manager As New WebServicesManager(m_kernel)
        ' The host's installer makes the key where the manager keeps the account.
        Registry.CurrentUser.CreateSubKey(GetType(WebServicesManager).GetMethod("GetRegisteryPath", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(manager, Nothing)).Close()

        If args(1) <> "url" AndAlso argument <> "" Then PlayTemplateCreatorPage(argument)

        Select Case args(1)
            Case "newproject"
                Dim wizard As New FormSelectProject3(m_kernel)
                Show(wizard.ShowDialog(), "project file", wizard.GetProjectFilename())
            Case "newfeature"
                Dim window As New FormDisplayNewFeature(m_kernel)
                Show(window.ShowDialog(), "project file", window.ProjectFileName)
            Case "templatecreator"
                Dim creator As New FormTemplateCreator With {.kern = m_kernel, .dest = Path.Combine(folder, "Projects", "Template")}
                Show(creator.ShowDialog(), "project folder", creator.dest)
            Case "url"
                Dim dialog As New FormURL(m_kernel)
                dialog.SetBranch(New CLMBranch With {.LinkTo = argument})
                Show(dialog.ShowDialog(), "URL", dialog.txtURL.Text)
            Case "delta"
                Dim delta As New ComDelta With {.DeltaOutputPath = Path.Combine(folder, "Delta")}
                Show(New FormDelta(m_kernel.Language, delta, m_kernel).ShowDialog())
            Case "tip"
                Dim tip As New FormDYK_Eye(m_kernel)
                Show(tip.ShowDialog(), "don't show again", tip.DontShow)
            Case "swatch"
                Show(New FormSwatchEdit().ShowDialog())
            Case "browser"
                Show(New FormWebServicesBrowser(If(argument <> "", argument, WebServicesManager.m_webServicesHostname)).ShowDialog())
            Case "account"
                Console.WriteLine("token: " & manager.CheckAccessToken())
            Case "login"
                Dim login As New WebServiceLoginForm(manager)
                Show(login.ShowDialog(), "token", login.GetAccessToken())
            Case "loginorregister"
                Show(New WebServiceLoginOrRegisterForm(manager).ShowDialog(), "token", manager.getAccessToken())
            Case "register"
                Show(New WebServiceRegisterForm(manager, m_kernel.Licence.GetSerialNumber(), m_kernel.Licence.GetActivationKey()).ShowDialog())
            Case "snapshot"
                ShowSnapshot()
        End Select
    End Sub

    Private Sub Show(ByVal result As DialogResult, Optional ByVal name As String = "", Optional ByVal value As Object = Nothing)
        Console.WriteLine("DialogResult: " & result.ToString())
        If name <> "" Then Console.WriteLine(name & ": " & value)
    End Sub

    ' Under Mono the browser has no engine and the template creator's page can't call Generate:
    ' given the address of a template zip (host:port/path), this does, once a template creator is up.
    Private Sub PlayTemplateCreatorPage(ByVal address As String)
        Dim generated As Boolean = False
        AddHandler Application.Idle,
            Sub()
                Dim creator As FormTemplateCreator = Application.OpenForms.OfType(Of FormTemplateCreator)().FirstOrDefault()
                If generated OrElse creator Is Nothing OrElse Not creator.Visible Then Return
                generated = True
                creator.Generate("{""Download_url"": """ & address & """}")
            End Sub
    End Sub

    ' An object of the page, 200 x 100, drawn by its object manager into a window, as the host's
    ' page view does; the kernel's change events come from the renderer's thread.
    Private Sub ShowSnapshot()
        Dim obj As New CLMObject(m_kernel, "object1", 200, 100)
        Dim manager As New CLMManageObjectSnap()
        manager.Init(obj)
        Dim window As New Form With {.Text = "snapshot", .ClientSize = New Size(240, 140)}
        AddHandler window.Paint, Sub(sender, e) manager.Draw(e.Graphics, 20, 20, obj.w, obj.h)
        Dim redraw As MethodInvoker =
            Sub()
                Using stream As Stream = File.OpenRead(manager.GetLinkToWebPage() & ".png"), picture As Image = Image.FromStream(stream)
                    Console.WriteLine("picture: " & picture.Width & " x " & picture.Height)
                End Using
                window.Invalidate()
            End Sub
        AddHandler m_kernel.Changed,
            Sub(what, name)
                If what = "size" Then window.BeginInvoke(redraw)
            End Sub
        Application.Run(window)
        manager.Destroy()
    End Sub
End Module
