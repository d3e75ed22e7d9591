Namespace EmbeddedResources

    ''' <summary>
    ''' Handles to the images embedded in this assembly, shared by the student modules.
    ''' </summary>
    Public Class MyResources

        Private Shared ReadOnly ass As [Assembly] = GetType(MyResources).Assembly

        ''' <summary>
        ''' The icon's description text is used as the embedded resource name.
        ''' </summary>
        Public Shared Function GetIcon(ByVal icon As MyResourcesIcons) As AssemblyResourceHandle
            Return New AssemblyResourceHandle(ass, icon.GetDescription)
        End Function

    End Class

End Namespace
