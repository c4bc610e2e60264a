#Region "GridResourceNames Class"

Friend Class GridResourceNames
    Public Const DesignAssemblyName As String = "Infragistics.Win.UltraWinGrid.v2.Design, Version=2.0.5000.32, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb"
    Public Const ResourceBaseName As String = "Infragistics.Win.UltraWinGrid.strings"
End Class
#End Region
