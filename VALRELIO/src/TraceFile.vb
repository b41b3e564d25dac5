' Writes a plain-text trace file through one StreamWriter. Open replaces any file already open,
' and Comment and Hex write nothing while no file is open.
Imports System.IO

Public Class TraceFile

    Private file As StreamWriter

    Public Sub New()

    End Sub

    Public Sub Open(ByVal path As String)
        ' Closing first means reopening never leaves an earlier writer open.
        Me.Close()
        file = New StreamWriter(path)
    End Sub

    Public Sub Close()
        If file IsNot Nothing Then
            file.Close()
            file.Dispose()
            file = Nothing
        End If
    End Sub

    Public Function IsOpen() As Boolean
        If Not file Is Nothing Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub NewLine()
        If Not file Is Nothing Then
            file.Write(Environment.NewLine)
        End If
    End Sub

    Public Sub Comment(ByVal comment As String)
        If Not file Is Nothing Then
            file.Write(comment)
            NewLine()
        End If
    End Sub

    ''' <summary>
    ''' Each byte is written after the label as two uppercase hex digits and a space, so bytes 10
    ''' and 255 give "label: 0A FF ".
    ''' </summary>
    Public Sub Hex(ByVal comment As String, ByVal data() As Byte, ByVal offset As Integer, ByVal len As Integer)
        If Not file Is Nothing Then
            file.Write(comment + ": ")
            For i As Integer = offset To len - 1
                file.Write(data(i).ToString("X2") & " ")
            Next
            NewLine()
        End If
    End Sub


End Class
