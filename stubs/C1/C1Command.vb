' Stand-in for the ComponentOne docking tab (C1.Win.C1Command), which no registry serves:
' a TabControl whose pages can hide their tab in place, and whose TabPages and SelectedIndex
' count hidden pages too, as C1 does.
Namespace Global.C1.Win.C1Command

    Public Enum VisualStyle
        Custom = 0
        System = 1
        Office2007Blue = 2
        Office2010Blue = 11
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements System.ComponentModel.ISupportInitialize

        Private mAllPages As New List(Of C1DockingTabPage)

        Public Property SelectedTabBold As Boolean
        Public Property TabAreaBackColor As Color
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        ' Every page, hidden or not, in the order added.
        Public Shadows ReadOnly Property TabPages() As List(Of C1DockingTabPage)
            Get
                Return mAllPages
            End Get
        End Property

        ' Counts hidden pages; an index out of range or of a hidden page is ignored.
        Public Shadows Property SelectedIndex() As Integer
            Get
                Return mAllPages.IndexOf(TryCast(SelectedTab, C1DockingTabPage))
            End Get
            Set(ByVal value As Integer)
                If value >= 0 AndAlso value < mAllPages.Count AndAlso mAllPages(value).TabVisible Then
                    SelectedTab = mAllPages(value)
                End If
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim oPage As C1DockingTabPage = TryCast(e.Control, C1DockingTabPage)
            If oPage IsNot Nothing AndAlso Not mAllPages.Contains(oPage) Then
                mAllPages.Add(oPage)
                oPage.Owner = Me
            End If
        End Sub

        Friend Sub ShowPage(ByVal pPage As C1DockingTabPage, ByVal pbVisible As Boolean)
            If Not pbVisible Then
                MyBase.TabPages.Remove(pPage)
            ElseIf Not MyBase.TabPages.Contains(pPage) Then
                Dim ix As Integer = mAllPages.Take(mAllPages.IndexOf(pPage)).Count(Function(p) p.TabVisible)
                MyBase.TabPages.Insert(ix, pPage)
            End If
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Private mbTabVisible As Boolean = True
        Friend Owner As C1DockingTab

        Public Property CaptionText As String
        Public Property TabBackColor As Color

        Public Property TabVisible() As Boolean
            Get
                Return mbTabVisible
            End Get
            Set(ByVal value As Boolean)
                mbTabVisible = value
                If Owner IsNot Nothing Then Owner.ShowPage(Me, value)
            End Set
        End Property
    End Class
End Namespace
