' Stand-in for Skybound.VisualStyles (a commercial library, not to be had): only the members the
' facade modeller calls. Visual styles come from Application.EnableVisualStyles, so these do nothing more.
Namespace Skybound.VisualStyles
    ''' <summary>Extender that switched visual styles on per control; here a plain Component.</summary>
    Public Class VisualStyleProvider
        Inherits System.ComponentModel.Component

        Public Sub SetVisualStyleSupport(ByVal control As Control, ByVal value As Boolean)
        End Sub
    End Class

    ''' <summary>A LinkLabel drawn with visual styles; here the plain LinkLabel.</summary>
    Public Class VisualStyleLinkLabel
        Inherits LinkLabel
    End Class
End Namespace
