' Shows a login dialog that checks an email and password against a web service and passes the
' returned access token to the shared WebServicesManager. The constructor loads the token and
' email from that manager. OnLoad then sets which controls are visible from the connection state,
' and logout reruns that step. A separate password-reset view swaps the visible controls and opens
' the reset link outside the form; both ways out of it restore the login view. Callers get the
' result from DialogResult OK together with GetAccessToken and GetEmail.
Imports Newtonsoft.Json
Imports System.IO


Public Partial Class WebServiceLoginForm
	Inherits Form
	
	''' <summary>
	''' Shared with the caller; every token and email this form reads or writes goes through it.
	''' </summary>
	Protected webServicesManager As WebServicesManager
	
	#Region "language"
	
	Private m_ResMan As New System.Resources.ResourceManager("LMWebCreatorKernelRes10.strings", [GetType]().Assembly)
	
	#End Region
	
	Private accessToken As String
	Public Sub New(ByRef webServicesManager As WebServicesManager)
		' The Me.InitializeComponent call is required for Windows Forms designer support.
		Me.InitializeComponent()
		Me.webServicesManager = webServicesManager
		
		If (Me.webServicesManager.GetIsMobile()) Then
			Dim exeDirectory As New FileInfo(Application.ExecutablePath)
			Me.Icon = New System.Drawing.Icon(exeDirectory.Directory.FullName & "\mobile.ico")
		End If
		' Starts from the token already stored in the manager, so GetAccessToken returns it even
		' if the user never logs in.
		accessToken = Me.webServicesManager.getAccessToken()
		EmailTextBox.text = Me.webServicesManager.getEmail()
		
	End Sub
	
	
	Public Function GetAccessToken() As String
		Return accessToken
	End Function

	Public Function GetEmail() As String
		Return EmailTextBox.Text
	End Function
	
	Protected Overrides Sub OnLoad(ByVal e As EventArgs)
		MyBase.OnLoad(e)
					
		Me.UpdateControls()
	End Sub
	
	Private Sub LoginButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoginButton.Click
		feedbackLabel.Text = ""
		
		Dim postParameters As New Dictionary(Of String, Object)
		postParameters.Add("email", EmailTextBox.Text)
		postParameters.Add("password", PasswordTextBox.Text)
		
		Try
			
			Dim webUrl As String = webServicesManager.InjectLocale(WebServicesManager.m_authenticationUrl)
			Dim resultWebService As String = WebRequestHelper.PostRequest(webUrl, postParameters)
			' The response must be a flat JSON object of string values. A missing key such as
			' success throws and is shown in the label like any other failure.
			Dim dicResult As Dictionary(Of String, String) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(resultWebService)
			' An empty response or a literal null deserializes to Nothing. Throwing sends it to
			' the catch, so the label shows the generic exception message.
			If dicResult Is Nothing Then
				Throw New Exception()
			End If
			If CBool(dicResult("success")) Then
				accessToken = dicResult("accessToken")
				' The manager is updated before the form closes, so the caller sees the new token
				' once ShowDialog returns OK.
				webServicesManager.SetAccessToken(accessToken)
				webServicesManager.SetWebserviceEmail(GetEmail())
				Me.DialogResult = Windows.Forms.DialogResult.OK
				Me.Close()
			Else
				Me.feedbackLabel.ForeColor = System.Drawing.Color.Red
				Me.feedbackLabel.Text = dicResult("message")
			End If
			
		Catch ex As Exception
			Me.feedbackLabel.ForeColor = System.Drawing.Color.Red
			Me.feedbackLabel.Text = ex.message
		End Try
		
	End Sub
	
	Private Sub LogoutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogoutButton.Click
		webServicesManager.RemoveAccessToken()
		accessToken = webServicesManager.getAccessToken()
		Me.UpdateControls()
	End Sub
	
	Private Sub UpdateControls()
		' When connected, login and forgot-password are hidden, both text boxes are read-only and
		' logout is shown.
		Dim connected As Boolean = webServicesManager.IsConnected()
		Me.LogoutButton.Visible = connected
		Me.LoginButton.Visible = Not Me.LogoutButton.Visible
		Me.EmailTextBox.readonly = Me.LogoutButton.Visible
		Me.PasswordTextBox.ReadOnly = Me.LogoutButton.Visible
		Me.buttonForgetPassword.Visible = Not Me.LogoutButton.Visible
		' Replaces the first link with one that spans the whole locale-specific reset URL, so at
		' least one link must exist on every call.
		Me.LinkLabelReset.Links.Remove(LinkLabelReset.Links(0))
		Me.LinkLabelReset.Text = webServicesManager.InjectLocale(WebServicesManager.m_resetPasswordURL)
		Me.LinkLabelReset.Links.Add(0, LinkLabelReset.Text.Length, LinkLabelReset.Text)
	End Sub
	
	Private Sub buttonForgetPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buttonForgetPassword.Click
		Me.buttonForgetPassword.Visible = False
		Me.LoginButton.Visible = False
		Me.PasswordTextBox.Visible = False
		Me.LabelForgot.Visible = True
		Me.Label2.Visible = False
		Me.LinkLabelReset.Visible = True
		Me.ButtonReturn.Visible = True
		Me.Label1.Visible = False
		Me.EmailTextBox.Visible = False
	End Sub
	Private Sub LinkLabelReset_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabelReset.LinkClicked
		Dim sInfo As New Diagnostics.ProcessStartInfo(e.Link.LinkData.ToString())
		' Opens the link data through the shell, then restores the same login view as
		' ButtonReturn_Click.
		Diagnostics.Process.Start(sInfo)
		Me.buttonForgetPassword.Visible = True
		Me.LoginButton.Visible = True
		Me.PasswordTextBox.Visible = True
		Me.LabelForgot.Visible = False
		Me.LinkLabelReset.Visible = False
		Me.Label2.Visible = True
		Me.ButtonReturn.Visible = False
		Me.Label1.Visible = True
		Me.EmailTextBox.Visible = True

	End Sub
	
	Private Sub ButtonReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonReturn.Click
		Me.buttonForgetPassword.Visible = True
		Me.LoginButton.Visible = True
		Me.PasswordTextBox.Visible = True
		Me.LabelForgot.Visible = False
		Me.LinkLabelReset.Visible = False
		Me.Label2.Visible = True
		Me.ButtonReturn.Visible = False
		Me.Label1.Visible = True
		Me.EmailTextBox.Visible = True
		
	End Sub

	
End Class
