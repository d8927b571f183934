' Loads two separate OrderList instances with the same filter when the window loads and binds each
' one to its own grid.
Imports C1.WPF.DataGrid
Imports Csla

Public Class MainWindow

    Private Sub MainWindow_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Dim ol As OrderList = OrderList.Load("someFilter")
        Dim olAgain As OrderList = OrderList.Load("someFilter")
        C1DataGrid1.ItemsSource = ol
        C1DataGrid2.ItemsSource = olAgain
    End Sub
End Class
