' Defines a read-only list of order records filled through the CSLA data portal. Load wraps the
' filter string in the nested Criteria object and calls DataPortal.Fetch, which creates the list
' and runs DataPortal_Fetch to add OrderInfo items built by their Friend constructor. Each
' OrderInfo keeps its values in private fields exposed only through read-only properties.
Imports System.Data.SqlClient
Imports Csla

<Serializable()> _
Public Class OrderList
    Inherits ReadOnlyListBase(Of OrderList, OrderInfo)

#Region " Factory Methods "

    Private Sub New()
    End Sub

    Public Shared Function Load(ByVal filterString As String) As OrderList
        ' Fetch creates the list through the private constructor and calls the DataPortal_Fetch
        ' method whose parameter type matches Criteria.
        Return DataPortal.Fetch(Of OrderList)(New Criteria(filterString))
    End Function

#End Region

    ''' <summary>
    ''' Serializable so the criteria can be passed through the data portal.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public Property FilterString As String = ""

        Private Sub New()
            ' prevent direct creation
        End Sub
        Public Sub New(ByVal filterString As String)
            Me.FilterString = filterString
        End Sub
    End Class

#Region " Data Access "

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        ' Both flags are restored in the Finally block even if an Add throws, so callers always
        ' get a locked list with change events turned back on.
        Me.RaiseListChangedEvents = False
        Me.IsReadOnly = False
        Try
            Me.Add(New OrderInfo("O1131-00234", New DateTime(2011, 8, 12), "Hamburg", "Bielefeld")) ' direct add to the fields shows filtering issue but setting all data at once does not!
            Me.Add(New OrderInfo("O1134-02567", New DateTime(2011, 8, 17), "Werl", "Paderborn"))
            Me.Add(New OrderInfo("O1129-00234", New DateTime(2011, 8, 23), "Duisburg", "Gelsenkirchen"))
        Finally
            Me.RaiseListChangedEvents = True
            Me.IsReadOnly = True
        End Try
    End Sub

#End Region

End Class

<Serializable()> _
Public Class OrderInfo
    Inherits ReadOnlyBase(Of OrderInfo)

#Region " Business Properties and Methods "


    Private mNumber As String = ""
    Public ReadOnly Property [Number] As String 
        Get
            Return Me.mNumber
        End Get
    End Property

    Private mDate As Date = Date.MinValue
    ''' <summary>
    ''' Returns text in the current culture's short date format rather than a Date, so any sorting
    ''' or filtering on this column compares strings.
    ''' </summary>
    Public ReadOnly Property [Date] As String 
        Get
            Return Me.mDate.ToShortDateString
        End Get
    End Property

    Private mLoadingSite As String = ""
    Public ReadOnly Property [LoadingSite] As String 
        Get
            Return Me.mLoadingSite
        End Get
    End Property

    Private mOffloadingSite As String = ""
    Public ReadOnly Property [OffloadingSite] As String 
        Get
            Return Me.mOffloadingSite
        End Get
    End Property

#End Region

#Region " Factory Methods "

    Private Sub New()
        ' prevent direct creation
    End Sub

    ''' <summary>
    ''' Friend keeps construction inside this assembly, so the list's fetch code creates the items.
    ''' </summary>
    Friend Sub New(ByVal number As String, ByVal [date] As Date, ByVal loadingSite As String, ByVal offloadingSite As String)

        Me.mNumber = number
        Me.mDate = [date]
        Me.mLoadingSite = loadingSite
        Me.mOffloadingSite = offloadingSite

    End Sub

#End Region

End Class
