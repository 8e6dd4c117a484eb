' Holds application-wide state shared by the other modules: the config path beside the executable,
' the exe and npc streams, the cLs objects such as mesfile, i扩展 and the last chosen list items. It
' also provides small helpers for formatting flags, pulling a number out of text and ending
' asynchronous calls.
Imports System.Runtime.Remoting.Messaging
Module myModule
    Friend ini As String = My.Application.Info.DirectoryPath & "\config.ini"
    Friend GamePath As String
    Friend SelectedObject As String
    Friend exe As MemoryStreamEx
    Friend npc As MemoryStreamEx
    Friend EVA As cLs
    Friend EventBG1 As cLs
    Friend EventBG2 As cLs
    Friend EventBG3 As cLs
    Friend EventBG4 As cLs
    Friend EventBG5 As cLs
    Friend EventBG6 As cLs
    Friend EventBG7 As cLs
    Friend EventBG8 As cLs
    Friend EvFrame As cLs
    Friend mesfile As cLs
    Friend i扩展 As c扩展
    Friend tmpEA As ListViewItem
    Friend tmp图像 As ListViewItem
    Friend tmp文字 As ListViewItem
    Friend tmp音乐 As ListViewItem
    Public Function Bool(b As Boolean, Optional b1 As Boolean = False, Optional plus As Boolean = False) As String
        If plus Then
            Dim i As Integer = 0
            If b Then i += 1
            If b1 Then i += 1
            ' Counts the set flags: none gives ×, one gives ○ and both give ◎; Choose is 1-based,
            ' hence i + 1.
            Return Choose(i + 1, "×", "○", "◎")
        Else
            Return If(b, "○", "×")
        End If
    End Function
    Public Function GetInt(obj As Object) As Integer
        Dim s As String = obj.ToString
        Dim i As Integer = 1
        ' Skips to the first digit; Val then reads from there and stops at the first non-numeric
        ' character, so "No.12a" gives 12, and text with no digit returns -1.
        While Not IsNumeric(Mid(s, i, 1))
            i += 1
            If i > s.Length Then Return -1
        End While
        Return Val(Mid(s, i))
    End Function
    ''' <summary>
    ''' Used as the callback of a MethodInvoker BeginInvoke; calling EndInvoke completes the call
    ''' and rethrows any exception the delegate raised.
    ''' </summary>
    Public Sub myCallBack(ar As IAsyncResult)
        Dim SenderObject As AsyncResult = TryCast(ar, AsyncResult)
        Dim MyDelegate As MethodInvoker = TryCast(SenderObject.AsyncDelegate, MethodInvoker)
        MyDelegate.EndInvoke(ar)
    End Sub
End Module
