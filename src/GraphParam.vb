' Groups two colors with paired integer view and grid settings, integers defaulting to zero.
Imports System.Drawing


Public Class GraphParam
    Public col1 As Color = Color.LimeGreen
    Public col2 As Color = Color.Orange

    Public view1 As Integer = 0
    Public view2 As Integer = 0

    Public grid1 As Integer = 0
    Public grid2 As Integer = 0

End Class
