' Shows a control as a borderless drop-down popup. The constructor wraps it in a
' ToolStripControlHost and ties the popup's lifetime to it. OpenFor and OpenAt both go through
' Show, which keeps the popup within the screen's working area. SetVisibleCore fades the popup in,
' and OnOpened then focuses the control.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Threading
Imports System.Windows.Forms

Namespace App.DropDowns

Partial Friend Class ControlDropDown
	Inherits ToolStripDropDown
	' Fields
	Private image1 As Object
	Private toolStripControlHost1 As Object
	Private animate As Boolean = True

	' Methods
	Public Sub New(ByVal host As Control)
        Me.InitializeComponent()
        If (host Is Nothing) Then
            Throw New ArgumentNullException
        End If
        Me.image1 = host
		' Fading happens only when Windows has both menu animation and menu fade turned on.
		Me.animate = SystemInformation.IsMenuAnimationEnabled AndAlso SystemInformation.IsMenuFadeEnabled
        Me.toolStripControlHost1 = New ToolStripControlHost(host)
        DirectCast(Me.toolStripControlHost1, ToolStripControlHost).AutoSize = False
        DirectCast(Me.toolStripControlHost1, ToolStripControlHost).Margin = Padding.Empty
        DirectCast(Me.toolStripControlHost1, ToolStripControlHost).Padding = Padding.Empty
        Me.Margin = Padding.Empty
        Me.Padding = Padding.Empty
        host.Location = Point.Empty
        Me.Items.Add(DirectCast(Me.toolStripControlHost1, ToolStripItem))
        ' Disposing the hosted control also disposes the popup, so the popup is never left holding
        ' a dead control.
        AddHandler host.Disposed, Sub(sender As Object, e As EventArgs)
                                      host = Nothing
                                      Me.Dispose(True)
                                  End Sub
    End Sub

	Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If ((keyData And Keys.Alt) = Keys.Alt) Then
            Return False
        End If
        Return MyBase.ProcessDialogKey(keyData)
	End Function

	Public Sub OpenFor(ByVal control As Control)
        If (control Is Nothing) Then
            Throw New ArgumentNullException
        End If
		Me.Show(control, control.ClientRectangle)
	End Sub

	Public Sub OpenAt(ByVal form As Form, ByVal location As Point)
		Me.Show(form, New Rectangle(location, New Size(0, 0)))
	End Sub

	Private Overloads Sub Show(ByVal control As Control, ByVal area As Rectangle)
		Dim screenLocation As Point
		Dim workingArea As Rectangle
		If (control Is Nothing) Then
			Throw New ArgumentNullException
		End If
		screenLocation = control.PointToScreen(New Point(area.Left, (area.Top + area.Height)))
		workingArea = Screen.FromControl(control).WorkingArea
        ' If the popup would run past the right edge of the working area, it is shifted left so
        ' its right edge meets that edge.
        If (screenLocation.X + Me.Width > (workingArea.Left + workingArea.Width)) Then
            screenLocation.X = ((workingArea.Left + workingArea.Width) - Me.Width)
        End If
        ' With no room below, the popup opens above the area instead. For example, an area at Y
        ' 500 with height 20 gives 520, and a 200-high popup moves to 300, ending at the area's
        ' top.
        If (screenLocation.Y + Me.Height > (workingArea.Top + workingArea.Height)) Then
            screenLocation.Y = (screenLocation.Y - (Me.Height + area.Height))
        End If
        ' The base Show expects a point relative to the control, so the screen point is converted
        ' back.
        screenLocation = control.PointToClient(screenLocation)
		MyBase.Show(control, screenLocation, ToolStripDropDownDirection.BelowRight)
	End Sub

	Protected Overrides Sub SetVisibleCore(ByVal visible As Boolean)
		Dim opacity As Double = MyBase.Opacity
		If (visible AndAlso Me.animate) Then
			MyBase.Opacity = 0
		End If
		MyBase.SetVisibleCore(visible)
		If (Not visible OrElse Not Me.animate) Then
			Return
		End If
		' Opacity rises in five steps, 20 ms apart, up to the value saved before showing; this
		' blocks the UI thread for about 80 ms.
		Dim i As Integer = 1
		While (i <= 5)
			If (i > 1) Then
				Thread.Sleep(20)
			End If
			MyBase.Opacity = ((opacity * i) / 5)
			i = (i + 1)
		End While
		MyBase.Opacity = opacity
	End Sub

	Protected Overrides Sub OnOpening(ByVal e As CancelEventArgs)
        ' Opening is cancelled once the hosted control is disposed or being disposed.
        If (DirectCast(Me.image1, Control).IsDisposed OrElse DirectCast(Me.image1, Control).Disposing) Then
            e.Cancel = True
            Return
        End If
        MyBase.OnOpening(e)
    End Sub

	Protected Overrides Sub OnOpened(ByVal e As EventArgs)
        DirectCast(Me.image1, Control).Focus()
        MyBase.OnOpened(e)
    End Sub

End Class

End Namespace
