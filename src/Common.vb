Namespace Passwordstate

    Public Class Common

        ' Returns the markup that puts the site's styling into a page's head.
        Public Shared Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">body { font-family: Arial, sans-serif; margin: 2em; }</style>"
        End Function

    End Class

End Namespace
