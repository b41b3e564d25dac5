' Holds Car objects and answers lookups, membership tests and position queries by scanning in
' order and comparing only each Car's ID.
Imports System.Collections.ObjectModel

Public Class CarCollection
    Inherits Collection(Of Car)
    Default Overloads ReadOnly Property ID(ByVal CarID As Integer) As Car
        Get
            For Each c As Car In Me
                If c.ID = CarID Then
                    Return c
                End If
            Next
            ' If no Car has that ID, the lookup returns Nothing instead of throwing.
            Return Nothing
        End Get
    End Property

    Overloads Function Contains(ByVal c1 As Car) As Boolean
        For Each c As Car In Me
            ' A different Car instance with an equal ID counts as contained.
            If c.ID = c1.ID Then
                Return True
            End If
        Next
        Return False
    End Function
    
    Overloads Function IndexOf(ByVal c As Car) As Integer
        For i As Integer = 0 To Count - 1
            If Item(i).ID = c.ID Then
                Return i
            End If
        Next
        Return -1
    End Function    
End Class
