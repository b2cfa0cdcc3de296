' Stand-in for VT_LIB, the outside library that holds Voice Code's local licence check. It is not
' to be had here, so this check always refuses: no key, setting, date or file lets it pass.
Namespace VT_LIB

    Public Class VHash
        ' 0: not licensed.
        Public Function vsha1() As Integer
            Return 0
        End Function
    End Class

End Namespace
