' Stand-in for the outside ComboIcon control, which can't be had here: a ComboBox that draws
' each item's image from an ImageList before its text. Only the members the program uses.
Imports System.Drawing
Imports System.Windows.Forms

Namespace ComboIcon

    Public Class ComboIcon
        Inherits ComboBox

        Public Property ImageList As ImageList

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then
                Dim Item As Object = Items(e.Index)
                Dim X As Integer = e.Bounds.Left
                Dim IconItem As ComboBoxIconItem = TryCast(Item, ComboBoxIconItem)
                If ImageList IsNot Nothing AndAlso IconItem IsNot Nothing AndAlso IconItem.ImageIndex >= 0 AndAlso IconItem.ImageIndex < ImageList.Images.Count Then
                    ImageList.Draw(e.Graphics, X, e.Bounds.Top, IconItem.ImageIndex)
                    X += ImageList.ImageSize.Width + 2
                End If
                Using TextBrush As New SolidBrush(e.ForeColor)
                    e.Graphics.DrawString(GetItemText(Item), e.Font, TextBrush, X, e.Bounds.Top)
                End Using
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub
    End Class

    Public Class ComboBoxIconItem
        Public Property Text As String
        Public Property ImageIndex As Integer

        Public Sub New(ByVal Text As String, ByVal ImageIndex As Integer)
            Me.Text = Text
            Me.ImageIndex = ImageIndex
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

End Namespace
