' Stand-in for the maker's own library hoya.utils (not available here): clsDAL only constructs
' Encryption, so it is a plain class.
Namespace hoya.utils.Security
    Public Class Encryption
    End Class
End Namespace
