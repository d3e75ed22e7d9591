Namespace Bus

    ''' <summary>
    ''' In-process message bus. Its members are reached as Bus.Register and Bus.Publish. Handlers are
    ''' held weakly, since nobody unregisters them; disposed controls are dropped.
    ''' </summary>
    Public Module BusHub

        Private ReadOnly handlers As New List(Of WeakReference)

        Public Sub Register(ByVal handler As IHaveAnIdentity)
            If handler Is Nothing Then Exit Sub

            SyncLock handlers
                handlers.RemoveAll(Function(w) Not w.IsAlive)
                If handlers.Any(Function(w) w.Target Is handler) Then Exit Sub
                handlers.Add(New WeakReference(handler))
            End SyncLock
        End Sub

        ''' <summary>
        ''' Calls React on every registered IHandle(Of T) whose Identity equals the message's Source.
        ''' </summary>
        Public Sub Publish(Of T As MessageBase)(ByVal message As T)
            If message Is Nothing Then Exit Sub

            Dim targets As List(Of IHandle(Of T))
            SyncLock handlers
                handlers.RemoveAll(Function(w) Not w.IsAlive OrElse IsDisposed(w.Target))
                targets = handlers.Select(Function(w) TryCast(w.Target, IHandle(Of T))).Where(Function(h) h IsNot Nothing).ToList()
            End SyncLock

            For Each handler In targets
                If String.Equals(handler.Identity, message.Source) Then handler.React(message)
            Next
        End Sub

        Private Function IsDisposed(ByVal target As Object) As Boolean
            Dim ctrl = TryCast(target, Control)
            Return ctrl IsNot Nothing AndAlso ctrl.IsDisposed
        End Function

    End Module

End Namespace
