' Shows an informational dialog with an image and a "don't show again" check box, whose state is
' kept in the current user's registry as the NePasAfficherInfoOeil value under the kernel's base
' key plus "Environnement". The Load handler copies the stored value into the check box, and each
' later change of the box is written straight back through DontShow.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Microsoft.Win32

Public Class FormDYK_Eye
    Inherits System.Windows.Forms.Form

    Dim m_kernel As LMHypKernelWrp10.CLMKernel

    Public Sub New(ByRef kern As LMHypKernelWrp10.CLMKernel)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_kernel = kern
        LMInitControls(Me.Controls, m_kernel)
    End Sub

    Public Property DontShow() As Boolean
        ' Return the DontShow value from the Registry
        Get
            On Error Resume Next
            Dim key As Microsoft.Win32.RegistryKey
            Dim str As String
            Dim DontShowVal As Integer = 0

            ' Because of On Error Resume Next, a missing key leaves key as Nothing and the failing
            ' GetValue is skipped, so DontShowVal stays 0 and the getter returns False; a missing
            ' value also converts to 0.
            Call m_kernel.GetRegKeyBase(str)
            str = str & "Environnement"

            key = Registry.CurrentUser.OpenSubKey(str, False)

            DontShowVal = key.GetValue("NePasAfficherInfoOeil")
            key.Close()

            If DontShowVal = 0 Then
                DontShow = False
            Else
                DontShow = True
            End If
        End Get
        ' Set the DontShow value to the Registry
        Set(ByVal Value As Boolean)
            On Error Resume Next
            Dim key As Microsoft.Win32.RegistryKey
            Dim str As String

            m_kernel.GetRegKeyBase(str)
            str = str & "Environnement"
            ' OpenSubKey does not create the key, so when it is absent the SetValue and Close
            ' calls fail silently and nothing is stored.
            key = Registry.CurrentUser.OpenSubKey(str, True)

            If Value Then
                key.SetValue("NePasAfficherInfoOeil", 1)
            Else
                key.SetValue("NePasAfficherInfoOeil", 0)
            End If
            key.Close()
        End Set
    End Property


    Private Sub FormDYK_Eye_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.PictureBox1.Image = Me.ImageList1.Images.Item(0)
        ' Setting Checked here raises CheckedChanged when it differs from the designer default,
        ' which writes the same value back to the registry.
        chkDontShow.Checked = DontShow
    End Sub

    Private Sub chkDontShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDontShow.CheckedChanged
        DontShow = chkDontShow.Checked
    End Sub
End Class
