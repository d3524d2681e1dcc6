' Orders CustomItem objects by comparing their Display strings; either argument not being a
' CustomItem makes the cast throw.
Imports System.Collections
Namespace Forms
Friend Class ValuePairComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, _
   ByVal y As Object) As Integer _
   Implements IComparer.Compare

        Return CType(x, CustomItem).Display.CompareTo( _
        CType(y, CustomItem).Display)
    End Function 'IComparer.Compare 

End Class
End Namespace
