Partial Class dsUser
    Partial Public Class PERSONDataTable

    End Class
End Class
