Namespace My.Resources

    ''' <summary>
    ''' The program's own resources, read from the files embedded in it.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property UnitConverter() As Icon
            Get
                Return New Icon(GetType(Resources).Assembly.GetManifestResourceStream("Elrator.UnitConverter.UnitConverter.ico"))
            End Get
        End Property

    End Module

End Namespace
