Namespace BaseFramework.View

    Partial Public MustInherit Class AForm

        Protected Overrides Sub Dispose(disposing As Boolean)
            RemoveEventHandlers()
            MyBase.Dispose(disposing)
        End Sub

    End Class
End Namespace
