' Stand-in for the Scripting.Dictionary object of the Windows script runtime (COM), which
' CreateObject("Scripting.Dictionary") makes; here CreateObject finds it by its ProgId.
' Keys and items are kept in the order they were added.
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

Namespace Scripting

    <ProgId("Scripting.Dictionary")>
    Public Class Dictionary
        Private ReadOnly keyList As New List(Of Object)
        Private ReadOnly itemList As New List(Of Object)

        Public Sub Add(ByVal Key As Object, ByVal Item As Object)
            If keyList.Contains(Key) Then
                Throw New ArgumentException("This key is already associated with an element of this collection.")
            End If
            keyList.Add(Key)
            itemList.Add(Item)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return keyList.Count
            End Get
        End Property

        Public Function Keys() As Object()
            Return keyList.ToArray()
        End Function

        Public Function Items() As Object()
            Return itemList.ToArray()
        End Function
    End Class

End Namespace
