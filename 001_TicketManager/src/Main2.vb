Public Class Main2
End Class
