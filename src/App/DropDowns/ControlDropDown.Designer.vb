Namespace App.DropDowns

Partial Friend Class ControlDropDown

	Private components As Object = Nothing

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not Me.components Is Nothing) Then
                DirectCast(Me.components, IDisposable).Dispose()
            End If
            If (Me.image1 IsNot Nothing) Then
                Dim host As Control = DirectCast(Me.image1, Control)
                Me.image1 = Nothing
                host.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
	End Sub

	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
	End Sub

End Class

End Namespace
