' The client configuration object Form1 keeps (RSConfig); no code calls a member of it.
Public Class ClientConfig
End Class
