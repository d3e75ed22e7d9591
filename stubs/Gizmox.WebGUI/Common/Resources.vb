' Part of a stand-in for the Gizmox.WebGUI framework (a plain object model, no rendering): resource handles.
Imports System.Reflection

Namespace Common.Resources

    Public MustInherit Class ResourceHandle
    End Class

    ' An image or file embedded in an assembly, found by its manifest resource name.
    Public Class AssemblyResourceHandle
        Inherits ResourceHandle

        Public Sub New(ByVal assembly As Assembly, ByVal name As String)
            Me.Assembly = assembly
            Me.Name = name
        End Sub

        Public ReadOnly Property Assembly As Assembly
        Public ReadOnly Property Name As String

        ' The bytes of the resource whose name equals Name or ends with "." & Name; Nothing if absent.
        Public Function GetBytes() As Byte()
            If Assembly Is Nothing OrElse String.IsNullOrEmpty(Name) Then Return Nothing
            Dim found As String = Nothing
            For Each res As String In Assembly.GetManifestResourceNames()
                If String.Equals(res, Name, StringComparison.OrdinalIgnoreCase) Then found = res : Exit For
                If found Is Nothing AndAlso res.EndsWith("." & Name, StringComparison.OrdinalIgnoreCase) Then found = res
            Next
            If found Is Nothing Then Return Nothing
            Using s = Assembly.GetManifestResourceStream(found), ms As New IO.MemoryStream()
                s.CopyTo(ms)
                Return ms.ToArray()
            End Using
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ' A file uploaded by the client: FileName is where the server keeps it, PostedFileName the client's name.
    Public Class HttpPostedFileHandle
        Inherits ResourceHandle

        Public Sub New(ByVal fileName As String, ByVal postedFileName As String)
            Me.FileName = fileName
            Me.PostedFileName = postedFileName
        End Sub

        Public ReadOnly Property FileName As String
        Public ReadOnly Property PostedFileName As String

        Public Overrides Function ToString() As String
            Return PostedFileName
        End Function
    End Class

End Namespace
