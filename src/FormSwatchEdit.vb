''' <summary>
''' Form class whose only shown member is an empty click handler with no Handles clause.
''' </summary>
Public Class FormSwatchEdit

    Private Sub NavigationBarItem1_Click(sender As Object, e As EventArgs)

    End Sub
End Class
