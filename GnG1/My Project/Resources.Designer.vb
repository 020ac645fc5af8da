Namespace My.Resources

    ''' <summary>
    ''' The images of the forms, embedded from the PNG files in My Project\Resources.
    ''' </summary>
    Friend Module Resources

        Private Function GetImage(ByVal strName As String) As System.Drawing.Bitmap
            Return New System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream(strName & ".png"))
        End Function

        Friend ReadOnly Property gng1_models() As System.Drawing.Bitmap
            Get
                Return GetImage("gng1_models")
            End Get
        End Property

        Friend ReadOnly Property GnG1_2() As System.Drawing.Bitmap
            Get
                Return GetImage("GnG1_2")
            End Get
        End Property

        Friend ReadOnly Property ni0043_32() As System.Drawing.Bitmap
            Get
                Return GetImage("ni0043_32")
            End Get
        End Property

        Friend ReadOnly Property ni0107_32() As System.Drawing.Bitmap
            Get
                Return GetImage("ni0107_32")
            End Get
        End Property

        Friend ReadOnly Property wi0006_32() As System.Drawing.Bitmap
            Get
                Return GetImage("wi0006_32")
            End Get
        End Property

        Friend ReadOnly Property wi0007_32() As System.Drawing.Bitmap
            Get
                Return GetImage("wi0007_32")
            End Get
        End Property

        Friend ReadOnly Property wi0064_32() As System.Drawing.Bitmap
            Get
                Return GetImage("wi0064_32")
            End Get
        End Property

    End Module

End Namespace
