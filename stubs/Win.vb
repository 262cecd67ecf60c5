' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win

    ''' <summary>
    ''' A setting that is on, off or left to the control.
    ''' </summary>
    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    ''' <summary>
    ''' How a control's border is drawn.
    ''' </summary>
    Public Enum UIElementBorderStyle
        Solid
    End Enum

    ''' <summary>
    ''' One rectangle of a control's surface with its caption: drawn, and found again under the
    ''' mouse. A view rebuilds its tree of elements on each layout.
    ''' </summary>
    Public Class UIElement

        Friend Sub New(rect As Rectangle, Optional selectableItem As Object = Nothing, Optional text As String = Nothing)
            Me.Rect = rect
            Me.SelectableItem = selectableItem
            Me.Text = text
        End Sub

        Public ReadOnly Property Rect As Rectangle

        Public ReadOnly Property ChildElements As New List(Of UIElement)

        ''' <summary>
        ''' The item the element shows, such as an Appointment or a Week, else Nothing.
        ''' </summary>
        Public ReadOnly Property SelectableItem As Object

        Friend Property Parent As UIElement

        Friend Property Text As String

        Friend Property BackColor As Color = Color.Empty

        ''' <summary>
        ''' Adds a child element and returns it.
        ''' </summary>
        Friend Function Add(Of T As UIElement)(child As T) As T
            child.Parent = Me
            ChildElements.Add(child)
            Return child
        End Function

        ''' <summary>
        ''' The nearest element of the given type, starting with this one, else Nothing.
        ''' </summary>
        Public Function GetAncestor(type As Type) As UIElement
            Dim element As UIElement = Me
            While element IsNot Nothing AndAlso Not type.IsInstanceOfType(element)
                element = element.Parent
            End While
            Return element
        End Function

        ''' <summary>
        ''' The deepest element holding the point, the last drawn first, else Nothing.
        ''' </summary>
        Public Function ElementFromPoint(point As Point) As UIElement
            If Not Rect.Contains(point) Then Return Nothing
            For i As Integer = ChildElements.Count - 1 To 0 Step -1
                Dim found As UIElement = ChildElements(i).ElementFromPoint(point)
                If found IsNot Nothing Then Return found
            Next
            Return Me
        End Function

        Friend Sub Draw(g As Graphics, font As Font)
            If Not BackColor.IsEmpty Then
                Using brush As New SolidBrush(BackColor)
                    g.FillRectangle(brush, Rect)
                End Using
            End If
            If Text IsNot Nothing Then
                g.DrawRectangle(Pens.Silver, Rect.X, Rect.Y, Rect.Width - 1, Rect.Height - 1)
                g.DrawString(Text, font, Brushes.Black, New RectangleF(Rect.X + 2, Rect.Y + 2, Rect.Width - 4, Rect.Height - 4))
            End If
            For Each child As UIElement In ChildElements
                child.Draw(g, font)
            Next
        End Sub

    End Class

End Namespace
