' Stand-in for the navigation bar library BS.NavigationBar (NaviBar, NaviBand), not to be had
' here. A NaviBar is a bar of bands: the active band's caption is drawn at the top, one caption
' button per band is stacked at the bottom (a click makes that band active) and the active band
' fills the space between. A NaviBand holds its controls in its ClientArea.
Imports System.Collections.ObjectModel

Namespace BS.NavigationBar

    Public Class NaviBar
        Inherits Control

        Private Const CaptionHeight As Integer = 26
        Private _activeBand As NaviBand

        Public Sub New()
            Bands = New NaviBandCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property Bands As NaviBandCollection

        ''' <summary>The band shown; the first band added becomes active when none is.</summary>
        Public Property ActiveBand As NaviBand
            Get
                Return _activeBand
            End Get
            Set(ByVal value As NaviBand)
                _activeBand = value
                For Each band As NaviBand In Bands
                    band.Visible = band Is value
                Next
                PerformLayout()
                Invalidate()
            End Set
        End Property

        Friend Sub BandAdded(ByVal band As NaviBand)
            If Not Controls.Contains(band) Then Controls.Add(band)
            If _activeBand Is Nothing Then ActiveBand = band Else band.Visible = False
            PerformLayout()
            Invalidate()
        End Sub

        Private Function ButtonBounds(ByVal index As Integer) As Rectangle
            Return New Rectangle(0, Height - (Bands.Count - index) * CaptionHeight, Width, CaptionHeight)
        End Function

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If _activeBand IsNot Nothing Then
                _activeBand.Bounds = New Rectangle(0, CaptionHeight, Width, Math.Max(0, Height - CaptionHeight * (1 + Bands.Count)))
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim format As New StringFormat() With {.LineAlignment = StringAlignment.Center}
            Dim caption As New Rectangle(0, 0, Width, CaptionHeight)
            g.FillRectangle(SystemBrushes.ControlDark, caption)
            If _activeBand IsNot Nothing Then
                g.DrawString(_activeBand.Text, Font, Brushes.White, New RectangleF(6, 0, Width - 6, CaptionHeight), format)
            End If
            For i As Integer = 0 To Bands.Count - 1
                Dim r As Rectangle = ButtonBounds(i)
                g.FillRectangle(If(Bands(i) Is _activeBand, SystemBrushes.ControlLight, SystemBrushes.Control), r)
                g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                g.DrawString(Bands(i).Text, Font, SystemBrushes.ControlText, New RectangleF(r.X + 6, r.Y, r.Width - 6, r.Height), format)
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For i As Integer = 0 To Bands.Count - 1
                If ButtonBounds(i).Contains(e.Location) Then ActiveBand = Bands(i)
            Next
        End Sub
    End Class

    ''' <summary>The bands of a NaviBar; adding one adds its control.</summary>
    Public Class NaviBandCollection
        Inherits Collection(Of NaviBand)

        Private ReadOnly _bar As NaviBar

        Friend Sub New(ByVal bar As NaviBar)
            _bar = bar
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As NaviBand)
            MyBase.InsertItem(index, item)
            _bar.BandAdded(item)
        End Sub
    End Class

    ''' <summary>One band: its Text is its caption, its controls go into ClientArea.</summary>
    Public Class NaviBand
        Inherits Control

        Public Sub New()
            ClientArea = New Panel() With {.Dock = DockStyle.Fill}
            Controls.Add(ClientArea)
        End Sub

        Public ReadOnly Property ClientArea As Panel

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub
    End Class
End Namespace
