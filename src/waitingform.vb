''' <summary>
''' An empty form class; its code declares no members of its own.
''' </summary>
Friend Class waitingForm
    Inherits System.Windows.Forms.Form
End Class
