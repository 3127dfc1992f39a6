Partial Public Class OblanorOpenFileDialog

End Class
