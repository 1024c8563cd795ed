' Declares the Schedueling class as a WPF Window with no added members.
Imports System.Windows

Public Class Schedueling
    Inherits Window

End Class
