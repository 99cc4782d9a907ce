Namespace My.Resources

    ''' <summary>
    ''' The images Pub names; each is a blank placeholder embedded beside this file.
    ''' </summary>
    Friend Module Resources

        Friend ReadOnly Property Application() As System.Drawing.Icon
            Get
                Using s As System.IO.Stream = GetType(Pub.Func).Assembly.GetManifestResourceStream("Pub.Application.ico")
                    Return New System.Drawing.Icon(s)
                End Using
            End Get
        End Property

    End Module

End Namespace
