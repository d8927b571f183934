Imports Csla

Partial Public Class Application

End Class
