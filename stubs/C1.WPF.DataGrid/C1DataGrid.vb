' Stand-in for ComponentOne's WPF grid, which no registry here serves: the one class MainWindow uses.
' WPF's own DataGrid does the work (a column per property of the bound items, a row per item);
' ComponentOne's filter and styling are not rebuilt. The root namespace C1.WPF.DataGrid comes from the project.

Public Class C1DataGrid
    Inherits System.Windows.Controls.DataGrid
End Class
