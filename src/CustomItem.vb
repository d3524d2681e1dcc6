' Pairs a value whose text ToString returns with an arbitrary tag object.
Option Strict On
Option Explicit On

Public Class CustomItem
    Public Sub New()
    End Sub

    Public Sub New(ByVal display As Object, ByVal tag As Object)
        Me.Display = display
        Me.Tag = tag
    End Sub

    Public Property Tag() As Object
    Public Property Display() As Object

    Public Overrides Function ToString() As String
        ' Display must be set; Nothing here throws.
        Return Display.ToString
    End Function

End Class
