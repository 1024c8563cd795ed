' The program's start: one Application that shows MainWindow.
Module Start
    <STAThread>
    Sub Main()
        Call New Application().Run(New MainWindow())
    End Sub
End Module
