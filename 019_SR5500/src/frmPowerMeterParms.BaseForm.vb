Option Strict Off
Option Explicit On 

Imports System
Imports System.Windows.Forms
Imports TestKitCustomControlLib

Partial Public Class frmPowerMeterParms
    Inherits System.Windows.Forms.Form

End Class
