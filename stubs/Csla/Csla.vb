' Stand-in for the CSLA .NET members this program calls, written from its callers in src/GeneratedCode.vb,
' since no registry here serves CSLA .NET. The root namespace Csla comes from the project.
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' A read-only bindable list: adds are refused while IsReadOnly is True, which it is from construction.
''' </summary>
<Serializable()> _
Public MustInherit Class ReadOnlyListBase(Of T, C)
    Inherits BindingList(Of C)

    Protected Property IsReadOnly As Boolean = True

    Protected Sub New()
        Me.AllowNew = False
        Me.AllowRemove = False
    End Sub

    Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As C)
        If Me.IsReadOnly Then Throw New NotSupportedException("The list is read-only.")
        MyBase.InsertItem(index, item)
    End Sub

End Class

<Serializable()> _
Public MustInherit Class ReadOnlyBase(Of T)
End Class

Public Class DataPortal

    ''' <summary>
    ''' Creates a T through its private constructor and fills it by its private DataPortal_Fetch(criteria).
    ''' </summary>
    Public Shared Function Fetch(Of T)(ByVal criteria As Object) As T
        Dim obj = CType(Activator.CreateInstance(GetType(T), True), T)
        Dim fetchMethod = GetType(T).GetMethod("DataPortal_Fetch", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {criteria.GetType()}, Nothing)
        fetchMethod.Invoke(obj, New Object() {criteria})
        Return obj
    End Function

End Class
