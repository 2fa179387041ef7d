Option Strict On
Option Explicit On


Partial Public Class Captcha1
End Class
