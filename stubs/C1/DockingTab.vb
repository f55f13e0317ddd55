' A small stand-in, written for this project, for the third-party docking tab control that cannot
' be had here. It is a TabControl whose TabPages list keeps every page by index, shown or hidden.
Namespace C1.Win.C1Command
    Public Enum TabStyleEnum
        None
    End Enum

    Public Enum VisualStyle
        None
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>Every page added, in order, whether its tab is visible or not.</summary>
        Public Shadows ReadOnly Property TabPages As New List(Of C1DockingTabPage)

        ' Set by the designer; they change nothing here.
        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyleBase As VisualStyle

        ''' <summary>Index of the selected page in TabPages.</summary>
        Public Shadows Property SelectedIndex As Integer
            Get
                Return TabPages.IndexOf(TryCast(SelectedTab, C1DockingTabPage))
            End Get
            Set(ByVal value As Integer)
                SelectedTab = TabPages(value)
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            Dim p As C1DockingTabPage = TryCast(e.Control, C1DockingTabPage)
            If p IsNot Nothing AndAlso Not TabPages.Contains(p) Then
                TabPages.Add(p)
                p.Owner = Me
            End If
            MyBase.OnControlAdded(e)
        End Sub

        Private Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Friend Owner As C1DockingTab
        Private mVisible As Boolean = True

        ''' <summary>The tab's caption.</summary>
        Public Property CaptionText As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ''' <summary>False takes the tab off the strip; True puts it back in its place.</summary>
        Public Property TabVisible As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                If value = mVisible Then Return
                mVisible = value
                Dim tabs As TabControl.TabPageCollection = DirectCast(Owner, TabControl).TabPages
                If value Then
                    tabs.Insert(Owner.TabPages.TakeWhile(Function(p) p IsNot Me).Count(Function(p) p.TabVisible), Me)
                Else
                    tabs.Remove(Me)
                End If
            End Set
        End Property
    End Class
End Namespace
