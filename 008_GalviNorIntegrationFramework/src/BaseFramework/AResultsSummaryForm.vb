' Declares an internal class whose body here is empty.
Namespace BaseFramework
Friend Class AResultsSummaryForm

End Class
End Namespace
