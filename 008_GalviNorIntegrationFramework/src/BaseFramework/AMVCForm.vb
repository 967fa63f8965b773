' Declares an internal class whose body here is empty.
Namespace BaseFramework
Friend Class AMVCForm

End Class
End Namespace
