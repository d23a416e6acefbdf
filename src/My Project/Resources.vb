Imports System.IO

Namespace My.Resources
    ' The program's own images, kept as base64 PNG text in Resources.resx (blank placeholders where the art is missing).
    Friend Module Resources
        Private ReadOnly manager As New Global.System.Resources.ResourceManager("down.Resources", GetType(Resources).Assembly)

        Private Function Image(name As String) As Bitmap
            Return New Bitmap(New MemoryStream(Convert.FromBase64String(manager.GetString(name))))
        End Function

        Friend ReadOnly Property TopIcon As Bitmap
            Get
                Return Image(NameOf(TopIcon))
            End Get
        End Property

        Friend ReadOnly Property MenuIcon As Bitmap
            Get
                Return Image(NameOf(MenuIcon))
            End Get
        End Property

        Friend ReadOnly Property FolderIcon As Bitmap
            Get
                Return Image(NameOf(FolderIcon))
            End Get
        End Property
    End Module
End Namespace
