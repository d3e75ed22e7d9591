Namespace Web.Style

    ''' <summary>
    ''' A styler: gives a control its look. Apply styles a control once, ForceApply every time.
    ''' </summary>
    Public Interface IStyle
        Sub Apply(ByVal c As Control)
        Sub ForceApply(ByVal c As Control)
    End Interface

End Namespace
