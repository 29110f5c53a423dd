' Adds no code; the progress window's controls come from its designer part.
Public Class Dialog1

End Class
