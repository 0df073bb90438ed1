Public Class frmReaderInfo

End Class
