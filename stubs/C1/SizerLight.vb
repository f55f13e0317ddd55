' A small stand-in, written for this project, for the third-party sizer component that cannot be
' had here. It keeps the controls of a form in proportion when the form is resized.
Namespace C1.Win.C1Sizer
    Public Class C1SizerLight
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Set by the designer; fonts are not scaled here.</summary>
        Public Property ResizeFonts As Boolean

        Private mForm As Form
        Private mEnabled As Boolean = True
        ' Bounds of each control, and client size of each container, when the layout was taken.
        Private ReadOnly mBounds As New Dictionary(Of Control, Rectangle)
        Private ReadOnly mSizes As New Dictionary(Of Control, Size)

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>True: the form's controls keep their proportions when it is resized. The
        ''' layout is taken when the form loads.</summary>
        Public Sub SetAutoResize(ByVal form As Form, ByVal value As Boolean)
            mForm = If(value, form, Nothing)
        End Sub

        ''' <summary>False holds the resizing off; True takes the current layout as the new base.</summary>
        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                If value AndAlso mForm IsNot Nothing Then Take(mForm)
            End Set
        End Property

        Private Sub Take(ByVal p As Control)
            mSizes(p) = If(TypeOf p Is TabPage AndAlso p.Parent IsNot Nothing, p.Parent.DisplayRectangle.Size, p.ClientSize)
            RemoveHandler p.SizeChanged, AddressOf Fit
            AddHandler p.SizeChanged, AddressOf Fit
            For Each k As Control In p.Controls
                mBounds(k) = k.Bounds
                If TypeOf k Is Panel OrElse TypeOf k Is GroupBox OrElse TypeOf k Is TabControl OrElse TypeOf k Is TabPage Then Take(k)
            Next
        End Sub

        ' Scales the container's undocked children by its size against the size when taken.
        Private Sub Fit(ByVal sender As Object, ByVal e As EventArgs)
            Dim p As Control = sender
            Dim b As Size = mSizes(p)
            If Not mEnabled OrElse b.Width = 0 OrElse b.Height = 0 OrElse p.ClientSize.Width = 0 OrElse p.ClientSize.Height = 0 Then Return
            Dim sx As Double = p.ClientSize.Width / b.Width, sy As Double = p.ClientSize.Height / b.Height
            For Each k As Control In p.Controls
                If mBounds.ContainsKey(k) AndAlso k.Dock = DockStyle.None AndAlso Not TypeOf k Is TabPage Then
                    Dim r As Rectangle = mBounds(k)
                    k.SetBounds(CInt(r.X * sx), CInt(r.Y * sy), CInt(r.Width * sx), CInt(r.Height * sy))
                End If
            Next
        End Sub

        Private Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        ' The layout is taken when the form loads: the form's ResumeLayout after EndInit scales
        ' it by font, and a layout taken before would be scaled again by Fit.
        Private Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If mForm IsNot Nothing Then AddHandler mForm.Load, Sub() Take(mForm)
        End Sub
    End Class
End Namespace
