' Stand-in for the third-party component LarcomAndYoung.Windows.Forms.ReSize, which scales the
' controls of a form (bounds and font size) in proportion when the form is resized. Written from
' the program's calls only: the members the forms use, no more.
Imports System.ComponentModel

Namespace LarcomAndYoung.Windows.Forms

    Public Class ReSize
        Inherits Component

        ''' <summary>
        ''' Raised for each control before it is scaled; the handler may change the new bounds and
        ''' font size, or set IgnoreControl to leave the control as it is.
        ''' </summary>
        Public Event PreResize(ByVal ControlName As String, ByVal ControlType As String, ByRef NewTop As Integer, ByRef NewLeft As Integer, ByRef NewWidth As Integer, ByRef NewHeight As Integer, ByRef NewFontSize As Single, ByRef IgnoreControl As Boolean, ByVal CurrentControl As Control)

        Private Class Layout
            Public Bounds As RectangleF
            Public FontSize As Single
        End Class

        Private mHost As Control
        Private mEnabled As Boolean
        Private mInitialWidth, mInitialHeight As Double
        ' The host client size the recorded layouts belong to, and the factors last applied to them.
        Private mBaseWidth, mBaseHeight As Double
        Private mScaleX As Double = 1, mScaleY As Double = 1
        Private ReadOnly mLayouts As New Dictionary(Of Control, Layout)

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property About As Object
        Public Property Tag As Object
        Public Property AutoCenterFormOnLoad As Boolean

        Public Property HostContainer As Control
            Get
                Return mHost
            End Get
            Set(ByVal value As Control)
                If mHost IsNot Nothing Then
                    RemoveHandler mHost.Resize, AddressOf Host_Resize
                    If TypeOf mHost Is Form Then RemoveHandler CType(mHost, Form).Load, AddressOf Host_Load
                End If
                mHost = value
                If mHost IsNot Nothing Then
                    AddHandler mHost.Resize, AddressOf Host_Resize
                    If TypeOf mHost Is Form Then AddHandler CType(mHost, Form).Load, AddressOf Host_Load
                End If
            End Set
        End Property

        ''' <summary>Client width of the host at design time.</summary>
        Public Property InitialHostContainerWidth As Double
            Get
                Return mInitialWidth
            End Get
            Set(ByVal value As Double)
                mInitialWidth = value
                mBaseWidth = value
            End Set
        End Property

        Public Property InitialHostContainerHeight As Double
            Get
                Return mInitialHeight
            End Get
            Set(ByVal value As Double)
                mInitialHeight = value
                mBaseHeight = value
            End Set
        End Property

        Public ReadOnly Property DesignTimeHostContainerWidth As Double
            Get
                Return mInitialWidth
            End Get
        End Property

        Public ReadOnly Property DesignTimeHostContainerHeight As Double
            Get
                Return mInitialHeight
            End Get
        End Property

        ''' <summary>
        ''' Switching on takes the host's present size and its controls' present layout as the ones
        ''' later sizes are scaled from, so what was laid out while it was off is kept.
        ''' </summary>
        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                If value AndAlso Not mEnabled AndAlso mHost IsNot Nothing Then
                    mBaseWidth = mHost.ClientSize.Width
                    mBaseHeight = mHost.ClientSize.Height
                    mScaleX = 1 : mScaleY = 1
                    mLayouts.Clear()
                End If
                mEnabled = value
            End Set
        End Property

        ''' <summary>Centres the host form on the working area of its screen.</summary>
        Public Sub CenterForm()
            Dim frm As Form = mHost.FindForm()
            Dim area As Rectangle = Screen.FromControl(frm).WorkingArea
            frm.Location = New Point(area.Left + (area.Width - frm.Width) \ 2, area.Top + (area.Height - frm.Height) \ 2)
        End Sub

        Private Sub Host_Load(ByVal sender As Object, ByVal e As EventArgs)
            If AutoCenterFormOnLoad Then CenterForm()
        End Sub

        Private Sub Host_Resize(ByVal sender As Object, ByVal e As EventArgs)
            If Not mEnabled OrElse mBaseWidth <= 0 OrElse mBaseHeight <= 0 Then Exit Sub
            ' A minimized form has no client area; its controls keep their layout.
            If mHost.ClientSize.Width <= 0 OrElse mHost.ClientSize.Height <= 0 Then Exit Sub
            Dim fx As Double = mHost.ClientSize.Width / mBaseWidth
            Dim fy As Double = mHost.ClientSize.Height / mBaseHeight
            RecordLayouts(mHost)
            ScaleControls(mHost, fx, fy)
            mScaleX = fx : mScaleY = fy
        End Sub

        ''' <summary>
        ''' A control first met is taken as laid out for the factors last applied. All are recorded
        ''' before any is changed, since a child may take its font from its parent.
        ''' </summary>
        Private Sub RecordLayouts(ByVal parent As Control)
            For Each c As Control In parent.Controls
                If Not mLayouts.ContainsKey(c) Then
                    mLayouts.Add(c, New Layout With {
                        .Bounds = New RectangleF(CSng(c.Left / mScaleX), CSng(c.Top / mScaleY), CSng(c.Width / mScaleX), CSng(c.Height / mScaleY)),
                        .FontSize = CSng(c.Font.Size / Math.Min(mScaleX, mScaleY))})
                End If
                RecordLayouts(c)
            Next
        End Sub

        Private Sub ScaleControls(ByVal parent As Control, ByVal fx As Double, ByVal fy As Double)
            For Each c As Control In parent.Controls
                Dim lay As Layout = Nothing
                ' A control never recorded (such as Mono's implicit scroll bars) is left as it is.
                If Not mLayouts.TryGetValue(c, lay) Then Continue For
                Dim NewTop As Integer = CInt(lay.Bounds.Top * fy)
                Dim NewLeft As Integer = CInt(lay.Bounds.Left * fx)
                Dim NewWidth As Integer = CInt(lay.Bounds.Width * fx)
                Dim NewHeight As Integer = CInt(lay.Bounds.Height * fy)
                Dim NewFontSize As Single = CSng(lay.FontSize * Math.Min(fx, fy))
                Dim IgnoreControl As Boolean = False
                RaiseEvent PreResize(c.Name, c.GetType().ToString(), NewTop, NewLeft, NewWidth, NewHeight, NewFontSize, IgnoreControl, c)
                If Not IgnoreControl Then
                    c.SetBounds(NewLeft, NewTop, NewWidth, NewHeight)
                    If NewFontSize > 0 AndAlso Math.Abs(c.Font.Size - NewFontSize) > 0.01 Then
                        c.Font = New Font(c.Font.FontFamily, NewFontSize, c.Font.Style, c.Font.Unit)
                    End If
                End If
                ScaleControls(c, fx, fy)
            Next
        End Sub

    End Class

End Namespace
