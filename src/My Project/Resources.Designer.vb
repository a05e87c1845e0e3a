Namespace My.Resources

    ' The project's resources, from Resources.resx.
    <HideModuleName()>
    Friend Module Resources
        Friend ReadOnly ResourceManager As New Global.System.Resources.ResourceManager("XPressEntryForms.Resources", GetType(Resources).Assembly)

        ' A new bitmap on each read.
        Friend ReadOnly Property blank_face As Bitmap
            Get
                Return New Bitmap(New IO.MemoryStream(CType(ResourceManager.GetObject("blank_face"), Byte())))
            End Get
        End Property
    End Module

End Namespace
