Option Strict On
Option Explicit On

Partial Public Class agencies
End Class
