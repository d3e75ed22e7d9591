Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test starts from the seed and with no open form; screens are found and driven through
''' their controls, as the text host does.
''' </summary>
Public MustInherit Class ScreenTest

    Protected Sub New()
        Dim repo As String = Path.GetDirectoryName(GetType(ScreenTest).Assembly.Location)
        Do Until File.Exists(Path.Combine(repo, "db", "schema.sql"))
            repo = Path.GetDirectoryName(repo)
        Loop
        InovarDal.Db.Execute("DROP SCHEMA public CASCADE; CREATE SCHEMA public;" &
                             File.ReadAllText(Path.Combine(repo, "db", "schema.sql")) &
                             File.ReadAllText(Path.Combine(repo, "stubs", "seed.sql")))
        Application.Reset()
    End Sub

    Protected ReadOnly Property Active As Form
        Get
            Return Application.ActiveForm
        End Get
    End Property

    ''' <summary>The first control of that name under root, in tree order.</summary>
    Protected Shared Function Find(Of T As Control)(root As Control, name As String) As T
        For Each c As Control In root.Controls
            If c.Name = name AndAlso TypeOf c Is T Then Return CType(c, T)
            Dim found = Find(Of T)(c, name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>Clicks the named button of the active form (a message box's btnOK, BtSim, BtNao...).</summary>
    Protected Sub Answer(button As String)
        Find(Of Control)(Active, button).PerformClick()
    End Sub

    ''' <summary>The text of the active message box, which is then dismissed.</summary>
    Protected Function Dismiss() As String
        Dim text = Find(Of Label)(Active, "lblMessage").Text
        Answer("btnOK")
        Return text
    End Function

End Class
