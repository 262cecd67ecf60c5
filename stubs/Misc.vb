' Stand-in for Infragistics' WinForms controls, not the controls themselves: a plain replacement
' written from this repository's callers alone, so that both calendar test programs build and run.

Namespace Global.Infragistics.Win.Misc

    Public Enum GroupBoxBorderStyle
        RectangularSolid
        RoundedSharp
    End Enum

    Public Enum GroupBoxViewStyle
        Office2007
        Office2010
    End Enum

    ''' <summary>
    ''' A WinForms GroupBox. Its border and view styles are kept and change nothing.
    ''' </summary>
    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Property BorderStyle As GroupBoxBorderStyle

        Public Property ViewStyle As GroupBoxViewStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
