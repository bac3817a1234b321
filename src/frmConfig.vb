Public Class frmConfig

End Class
