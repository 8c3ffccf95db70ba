''' <summary>
''' Declares the class, which has no members of its own here.
''' </summary>
Public Class netdetail

End Class
