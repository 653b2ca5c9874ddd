' Declares the Helpfrm class in the appron namespace, with an empty body.
Namespace appron
Public Class Helpfrm

End Class
End Namespace
