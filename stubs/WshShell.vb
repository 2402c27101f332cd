' Stand-in for the Windows Script Host object model (the COM library IWshRuntimeLibrary),
' which cannot be had without COM. It holds only what Form1.GetLink calls: WshShell.CreateShortcut
' on an internet shortcut (.url) and the TargetPath of what it returns. RootNamespace
' IWshRuntimeLibrary puts these types in that namespace.
Public Interface IWshURLShortcut
    ReadOnly Property TargetPath As String
End Interface

Public Class WshShell
    Public Function CreateShortcut(ByVal PathLink As String) As Object
        Return New WshURLShortcut(PathLink)
    End Function
End Class

Friend Class WshURLShortcut
    Implements IWshURLShortcut
    Private ReadOnly FullName As String

    Friend Sub New(ByVal PathLink As String)
        FullName = PathLink
    End Sub

    ''' <summary>
    ''' The URL= line of the file's [InternetShortcut] section, an INI text, read on each call;
    ''' "" when there is none.
    ''' </summary>
    Public ReadOnly Property TargetPath As String Implements IWshURLShortcut.TargetPath
        Get
            Dim inSection As Boolean = False
            For Each xLine As String In System.IO.File.ReadAllLines(FullName)
                xLine = xLine.Trim()
                If xLine.StartsWith("[") Then
                    inSection = String.Equals(xLine, "[InternetShortcut]", StringComparison.OrdinalIgnoreCase)
                ElseIf inSection AndAlso xLine.StartsWith("URL=", StringComparison.OrdinalIgnoreCase) Then
                    Return xLine.Substring(4)
                End If
            Next
            Return ""
        End Get
    End Property
End Class
