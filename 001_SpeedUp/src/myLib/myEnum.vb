' Holds a nested enumeration, DB, declaring exactly one member.
Namespace myLib
Public Class myEnum

    Public Enum DB
        DEFAXXULT = 5
    End Enum

End Class
End Namespace
