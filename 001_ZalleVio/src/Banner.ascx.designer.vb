Option Strict On
Option Explicit On 


Partial Public Class Banner
End Class
