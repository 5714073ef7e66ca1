Partial Public Class MJ601_02

End Class
