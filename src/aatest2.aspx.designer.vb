Option Strict On
Option Explicit On

Partial Public Class aatest2 
End Class
