Namespace EmbeddedResources

    ''' <summary>
    ''' Each member's image file name sits in its Description attribute.
    ''' </summary>
    Public Enum MyResourcesIcons As Integer

        <Description("icone_funcao_remover.png")> Icone_Funcao_Remover = 0

    End Enum

End Namespace
