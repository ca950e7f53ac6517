Option Strict Off
Option Explicit On

''' <summary>The job history of a person; the changes screen only declares it.</summary>
Friend Class o66HistFunc
End Class
