Partial Public Class rotinas

End Class
