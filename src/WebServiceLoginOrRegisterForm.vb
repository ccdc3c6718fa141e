' Offers a choice between logging in and registering, opening each as a modal child dialog that
' shares the same WebServicesManager.
Imports System.IO

Public Partial Class WebServiceLoginOrRegisterForm
    Inherits Form
		
		Protected webServicesManager As WebServicesManager
		
		Public Sub New(ByRef webServicesManager As WebServicesManager) 
			' The Me.InitializeComponent call is required for Windows Forms designer support.
			Me.InitializeComponent()
			Me.webServicesManager = webServicesManager
			
			If (Me.webServicesManager.GetIsMobile()) Then
				Dim exeDirectory As New FileInfo(Application.ExecutablePath)
				Me.Icon = New System.Drawing.Icon(exeDirectory.Directory.FullName & "\mobile.ico")
			End If
		
		End Sub
		
		Private Sub ConnexionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnexionButton.Click
			
			' Disposed right after ShowDialog. This form closes with OK only when the login dialog
			' reports OK.
			Dim serviceLogin As New WebServiceLoginForm( Me.webServicesManager)
			Dim resultLogin As DialogResult = serviceLogin.ShowDialog()
			serviceLogin.Dispose()
			If resultLogin = Windows.Forms.DialogResult.OK Then
				Me.DialogResult = DialogResult.OK
				Me.Close()
			End If
		End Sub
		
		Private Sub RegisterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegisterButton.Click
			' An empty serial number and activation key make the register page load without those
			' URL parameters.
			Dim register As New WebServiceRegisterForm(Me.webServicesManager, "", "" )
			register.ShowDialog()
			register.Dispose()
			' Closes after registration without setting DialogResult to OK, whatever happened in
			' the register dialog.
			Me.Close()
			
		End Sub
	End Class
