Imports WpfFilterTest
Imports Xunit

Public Class OrderListTests

    ''' <summary>
    ''' The job of MainWindow's Loaded handler: each Load fetches the three orders into a list of its own,
    ''' which is locked again and raises ListChanged events again afterwards.
    ''' </summary>
    <Fact()> _
    Public Sub LoadFetchesTheThreeOrdersIntoALockedListOfItsOwn()
        Dim ol As OrderList = OrderList.Load("someFilter")
        Dim olAgain As OrderList = OrderList.Load("someFilter")

        Assert.Equal(New String() {"O1131-00234", "O1134-02567", "O1129-00234"}, ol.Select(Function(o) o.Number).ToArray())
        Assert.Equal(New String() {New DateTime(2011, 8, 12).ToShortDateString, New DateTime(2011, 8, 17).ToShortDateString, New DateTime(2011, 8, 23).ToShortDateString}, ol.Select(Function(o) o.Date).ToArray())
        Assert.Equal(New String() {"Hamburg", "Werl", "Duisburg"}, ol.Select(Function(o) o.LoadingSite).ToArray())
        Assert.Equal(New String() {"Bielefeld", "Paderborn", "Gelsenkirchen"}, ol.Select(Function(o) o.OffloadingSite).ToArray())

        Assert.NotSame(ol, olAgain)
        Assert.Equal(3, olAgain.Count)

        Assert.Throws(Of NotSupportedException)(Sub() ol.Add(ol(0)))
        Assert.Equal(3, ol.Count)
        Assert.True(ol.RaiseListChangedEvents)
    End Sub

End Class
