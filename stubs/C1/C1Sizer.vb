' Stand-in for the ComponentOne sizer (C1.Win.C1Sizer.C1SizerLight), which no registry serves:
' SetAutoResize(form, True) scales the form's controls with the form's size.
Namespace Global.C1.Win.C1Sizer

    Public Class C1SizerLight
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private mForm As Form
        Private mBaseSize As Size
        Private mBounds As New Dictionary(Of Control, Rectangle)

        Public Sub New(ByVal pContainer As System.ComponentModel.IContainer)
            pContainer.Add(Me)
        End Sub

        ' Takes the form's present layout as the one to scale from.
        Public Sub SetAutoResize(ByVal pForm As Form, ByVal pbAutoResize As Boolean)
            If mForm IsNot Nothing Then RemoveHandler mForm.Resize, AddressOf Form_Resize
            mForm = Nothing
            mBounds.Clear()
            If Not pbAutoResize Then Return
            mForm = pForm
            mBaseSize = pForm.ClientSize
            Remember(pForm)
            AddHandler pForm.Resize, AddressOf Form_Resize
        End Sub

        Private Sub Remember(ByVal pParent As Control)
            For Each oControl As Control In pParent.Controls
                mBounds(oControl) = oControl.Bounds
                Remember(oControl)
            Next
        End Sub

        Private Sub Form_Resize(ByVal sender As Object, ByVal e As EventArgs)
            If mBaseSize.Width = 0 OrElse mBaseSize.Height = 0 OrElse mForm.ClientSize.Width = 0 Then Return
            Dim dX As Double = mForm.ClientSize.Width / mBaseSize.Width
            Dim dY As Double = mForm.ClientSize.Height / mBaseSize.Height
            For Each oPair As KeyValuePair(Of Control, Rectangle) In mBounds
                Dim r As Rectangle = oPair.Value
                oPair.Key.Bounds = New Rectangle(CInt(r.X * dX), CInt(r.Y * dY), CInt(r.Width * dX), CInt(r.Height * dY))
            Next
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
