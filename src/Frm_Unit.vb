''' <summary>
''' Created with the main window and shown by nothing yet: a plain window.
''' </summary>
Friend Class Frm_Unit
    Inherits System.Windows.Forms.Form
End Class
