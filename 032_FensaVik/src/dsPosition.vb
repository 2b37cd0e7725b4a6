Partial Class dsPosition

End Class
