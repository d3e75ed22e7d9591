Imports InovarDal

Namespace GLOBAL_

    Public Class EscolaService

        ''' <summary>The NIF of the school idEscola ("" when unknown). The second argument is not used.</summary>
        Public Shared Function GetNIFEscola(idEscola As Integer, appItem As Integer) As String
            Return CStr(If(Db.Scalar("SELECT nif FROM escola WHERE id = @p0", idEscola), ""))
        End Function

    End Class

End Namespace
