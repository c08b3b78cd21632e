' Declares a class under Common that has no members and holds no state.
Namespace Common
Public Class clsXeroConnection


End Class
End Namespace
