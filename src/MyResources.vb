' Loads icon resources embedded in the running assembly and writes byte arrays to temporary files.
Imports System.Reflection
Imports Gizmox.WebGUI.Common.Resources
Imports InovarMais.Core.Extensions

Class MyResources
    ''' <summary>
    ''' Held once per application, so the icons must be embedded in this same assembly.
    ''' </summary>
    Private Shared ass As Assembly = Assembly.GetExecutingAssembly

    ''' <summary>
    ''' The resource name is whatever GetDescription returns for the enum member.
    ''' </summary>
    Friend Shared Overloads Function GetIcon(icon As MyResourcesIcons) As AssemblyResourceHandle
        Return GetHandle(icon.GetDescription)
    End Function

    Private Shared Function GetHandle(file As String) As AssemblyResourceHandle
        Return New AssemblyResourceHandle(ass, file)
    End Function

    ''' <summary>
    ''' Creates a new temporary file, writes the bytes into it and returns its path. Any failure
    ''' returns an empty string instead of throwing.
    ''' </summary>
    Public Overloads Shared Function GetTempPath([file] As Byte()) As String
        Dim n As String
        Try
            n = System.IO.Path.GetTempFileName

            System.IO.File.WriteAllBytes(n, [file])

            Return n
        Catch
            Return ""
        End Try
    End Function

End Class
