''' <summary>
''' Help window, shown maximized inside the main window from the Help menu.
''' </summary>
Public Class Helpform

End Class
