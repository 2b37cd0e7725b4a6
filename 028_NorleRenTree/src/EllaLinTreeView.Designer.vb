Partial Public Class EllaLinTreeView
  'Control required by windows form designer
  Private components As System.ComponentModel.IContainer
End Class
