Namespace GLOBAL_

    ''' <summary>A file attached to a disciplinary record. ID is Nothing until it is stored.</summary>
    Public Class DTOFicheiroAcaoDisciplinar
        Public Property ID As Integer?
        Public Property IDFile As String
        Public Property IDLigacao As Integer
        Public Property FileName As String = ""
        Public Property Description As String = ""
        Public Property File As Byte()
    End Class

End Namespace
