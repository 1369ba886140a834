' Stand-in for X-StreamLoader: opens a window of that name and does nothing else.
Module Program
    Sub Main()
        System.Windows.Forms.Application.Run(New System.Windows.Forms.Form With {.Text = "X-StreamLoader"})
    End Sub
End Module
