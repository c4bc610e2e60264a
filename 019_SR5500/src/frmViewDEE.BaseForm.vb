Option Strict Off
Option Explicit On


Partial Public Class frmViewDEE
    Inherits System.Windows.Forms.Form

End Class
