Option Strict On
Option Explicit On


Partial Public Class Menu
End Class
