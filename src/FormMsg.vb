''' <summary>
''' The small wait form that srstart and srstop show while Chrome starts or ends.
''' </summary>
Public Class FormMsg

End Class
