Option Strict On
Option Explicit On


Partial Public Class Menu1
End Class
