' Shows a registration web page in an embedded browser that fills the form. The constructor stores
' the serial number and activation key, then builds the browser and starts navigation, so both
' values must be set before InitWebBrowser runs.
Imports System.IO

Public Partial Class WebServiceRegisterForm 
    Inherits Form
		
		
		Protected webServicesManager As WebServicesManager
		Protected serialNumber As String
		Protected activationKey As String
		Protected WebBrowser As System.Windows.Forms.WebBrowser
		
		Public Sub New(ByRef webServicesManager As WebServicesManager, ByVal serialNumber As String, ByVal activationKey As String)
			' The Me.InitializeComponent call is required for Windows Forms designer support.
			Me.InitializeComponent()
			Me.serialNumber = serialNumber
			Me.activationKey = activationKey
			Me.webServicesManager = webServicesManager
			
			If (Me.webServicesManager.GetIsMobile()) Then
				Dim exeDirectory As New FileInfo(Application.ExecutablePath)
				Me.Icon = New System.Drawing.Icon(exeDirectory.Directory.FullName & "\mobile.ico")
			End If
			
			Control.CheckForIllegalCrossThreadCalls = False
			Me.InitWebBrowser()
			
		End Sub
		
		Private Sub WebBrowser_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)
		End Sub
		
		Private Sub WebBrowser_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		End Sub
		
		Private Sub WebServiceRegisterForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
			
		End Sub
		
		Private Sub InitWebBrowser()
			Me.WebBrowser = New Windows.Forms.WebBrowser()
			Me.WebBrowser.Dock = DockStyle.Fill
			Me.WebBrowser.Location = New System.Drawing.Point(0, 0)
			Me.WebBrowser.Name = "WebBrowser"
			Me.WebBrowser.TabIndex = 0
			Me.Controls.Add(Me.WebBrowser)
			
			Dim webUrl As String = WebServicesManager.m_webCreatorRegisterUrl
			
			' The serial number and activation key are added only when the serial number is not
			' empty. The locale is injected after those parameters, so with an empty serial only
			' InjectLocale changes the base URL.
			If (serialNumber <> "")Then
				webUrl = webServicesManager.AddParameterToUrl(webUrl, "serialNumber", serialNumber)
				webUrl = webServicesManager.AddParameterToUrl(webUrl, "activationKey", activationKey)
			End If
			
			webUrl = webServicesManager.InjectLocale(webUrl)
			
			' Navigation runs asynchronously, so the constructor returns before the page has
			' loaded.
			Me.WebBrowser.Navigate(webUrl)
		End Sub
		
	End Class
