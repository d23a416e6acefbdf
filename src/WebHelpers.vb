Namespace WebHelpers
    ''' <summary>
    ''' The dialogs' status and caption label.
    ''' </summary>
    Public Class StatusLabel
        Inherits Label
    End Class

    ''' <summary>
    ''' The dialogs' link label.
    ''' </summary>
    Public Class HyperLinkLabel
        Inherits LinkLabel
    End Class

    ''' <summary>
    ''' The web client the page and playlist requests go through.
    ''' </summary>
    Public Class ExtendedWebClient
        Inherits System.Net.WebClient
    End Class
End Namespace
