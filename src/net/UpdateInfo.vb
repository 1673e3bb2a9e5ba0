' Declares UpdateInfo as a public class with no members or behavior.
Namespace StorURL.net
Public Class UpdateInfo

End Class
End Namespace
