' Dialog form whose only action is closing itself when Button1 is clicked.
Option Strict Off
Option Explicit On
Friend Class Form5
	
	
	Private Sub VScroll1_Change()
		
	End Sub
	
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		
		Me.Close()
		
	End Sub
End Class
