Partial Class frmTestAssistant
    Inherits System.Windows.Forms.Form

End Class
