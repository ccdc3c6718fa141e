' Plain stand-in for the host program's kernel (LMHypKernelWrp10.CLMKernel). The host program is
' not rebuilt: this keeps as plain state what its caller sets, and gives it back to the library.
Imports Microsoft.Win32

Namespace LMHypKernelWrp10
    Public Class CLMKernel
        Public Language As String = "en"
        Public MobileVersion As Boolean = False
        Public ScnPath As String = ""
        Public CurrentHTMLName As String = "index.html"
        Public RegKeyBase As String = "Software\LMHostStandIn\Kernel\"
        Public DialogFont As Font = SystemFonts.DialogFont
        Public Licence As New LMHypAppWRP10.CLMLicence()
        Public Page As New LMHypPageWRP10.CLMPage()
        Public ReadOnly Folders As New Dictionary(Of String, String)
        Public ReadOnly ApplicationData As New Dictionary(Of String, String)
        Public ReadOnly Switches As New Dictionary(Of String, Integer)
        Public ReadOnly Objects As New Dictionary(Of String, Object)

        ' Raised where the host would redraw: what changed ("property", "size", "boxes") and the object's name.
        Public Event Changed(ByVal what As String, ByVal objectName As String)

        Public Sub New()
            ' The host's installer makes these keys; the dialogs only open them.
            Registry.CurrentUser.CreateSubKey(RegKeyBase & "Environnement").Close()
        End Sub

        Public Sub GetAppliactionLanguage(ByRef lang As String)
            lang = Language
        End Sub

        Public Function isjQueryMobileVersion() As Boolean
            Return MobileVersion
        End Function

        Public Function GetPageObjectName() As String
            Return "page"
        End Function

        Public Sub GetObjectFromName(ByVal name As String, ByRef obj As Object)
            If name = GetPageObjectName() Then
                obj = Page
            ElseIf Objects.ContainsKey(name) Then
                obj = Objects(name)
            Else
                obj = Nothing
            End If
        End Sub

        Public Function GetAppSwitch(ByVal section As String, ByVal key As String, ByVal defaultValue As Integer) As Integer
            Dim value As Integer
            If Switches.TryGetValue(section & "/" & key, value) Then Return value
            Return defaultValue
        End Function

        Public Sub ReflectPropertyChange(ByVal objectName As String)
            RaiseEvent Changed("property", objectName)
        End Sub

        Public Sub ReflectSizeChange(ByVal objectName As String)
            RaiseEvent Changed("size", objectName)
        End Sub

        Public Sub PlaceFloatingBoxs()
            RaiseEvent Changed("boxes", "")
        End Sub

        Public Sub GetCurrentHTMLName(ByRef name As String)
            name = CurrentHTMLName
        End Sub

        Public Sub GetRegKeyBase(ByRef base As String)
            base = RegKeyBase
        End Sub

        Public Sub GetOpenFileInitialDirectory(ByVal key As String, ByRef folder As String)
            folder = ""
            Folders.TryGetValue(key, folder)
        End Sub

        Public Sub SetOpenFileInitialDirectory(ByVal key As String, ByVal folder As String)
            Folders(key) = folder
        End Sub

        Public Sub GetApplicationData(ByVal key As String, ByRef value As String)
            value = ""
            ApplicationData.TryGetValue(key, value)
        End Sub

        Public Sub GetLicence(ByRef lic As LMHypAppWRP10.CLMLicence)
            lic = Licence
        End Sub

        Public Sub GetDialogFont(ByRef font As Font)
            font = DialogFont
        End Sub

        ' Makes the project's first page, <name>.pag in ScnPath, and makes it the current page.
        Public Sub CreatePage(ByVal name As String, ByVal title As String, ByRef newPage As LMHypPageWRP10.CLMPage)
            Page = New LMHypPageWRP10.CLMPage() With {.FileName = ScnPath & name & ".pag", .Title = title}
            Page.Save()
            newPage = Page
        End Sub

        Public Sub SetPagePalette(ByVal target As LMHypPageWRP10.CLMPage, ByVal palette As String)
            target.Palette = palette
            target.Save()
        End Sub
    End Class

    ' Plain stand-in for a page object of the host.
    Public Class CLMObject
        Private m_kernel As CLMKernel
        Public objectname As String
        Public w As Integer
        Public h As Integer

        Public Sub New(ByVal kernel As CLMKernel, ByVal name As String, ByVal width As Integer, ByVal height As Integer)
            m_kernel = kernel
            objectname = name
            w = width
            h = height
            kernel.Objects(name) = Me
        End Sub

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub
    End Class

    ' Plain stand-in for a link of the host.
    Public Class CLMBranch
        Public LinkTo As String = ""
    End Class
End Namespace

Namespace LMHypPageWRP10
    ' Plain stand-in for a page of the host: written as a few plain lines.
    Public Class CLMPage
        Public WebResLang As String = "en"
        Public FileName As String = ""
        Public Title As String = ""
        Public Palette As String = ""

        Friend Sub Save()
            IO.File.WriteAllText(FileName, "TITLE {" & vbCrLf & Title & vbCrLf & "}" & vbCrLf & "PALETTE {" & vbCrLf & Palette & vbCrLf & "}" & vbCrLf)
        End Sub
    End Class
End Namespace

Namespace LMHypAppWRP10
    ' Plain stand-in for the host's licence. It always refuses: IsValid answers 0, and there is no
    ' serial number and no activation key.
    Public Class CLMLicence
        Public Function IsValid(Optional ByVal flags As Integer = 0) As Integer
            Return 0
        End Function

        Public Function GetSerialNumber() As String
            Return ""
        End Function

        Public Function GetActivationKey() As String
            Return ""
        End Function
    End Class
End Namespace

Namespace LMUtilRes10
    ' Plain stand-in for the host's path box.
    Public Class LMPathBox
        Inherits TextBox
    End Class
End Namespace

' Plain stand-in for the host's publication changes: where a changes-only publication goes.
Public Class ComDelta
    Public DeltaOutputPath As String = ""

    Public Sub GetDeltaOutputPath(ByRef path As String)
        path = DeltaOutputPath
    End Sub
End Class
