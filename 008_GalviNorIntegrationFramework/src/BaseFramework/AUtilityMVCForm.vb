' Declares an internal class whose body here is empty.
Namespace BaseFramework
Friend Class AUtilityMVCForm

End Class
End Namespace
