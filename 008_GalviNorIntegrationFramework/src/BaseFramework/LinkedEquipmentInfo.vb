' A value object for one piece of linked equipment, identified by a name and carrying linked and
' available flags. Equals and GetHashCode both use all three fields, so equal instances hash
' alike. ToString gives just the name. A shared helper joins the names of the linked entries in a
' dictionary into one string.
Namespace BaseFramework

Public Class LinkedEquipmentInfo

#Region "Attributes"
   Private mboolIsLinked As Boolean = False
   Private mboolIsAvailable As Boolean = False
   Private mstrName As String = ""

#End Region

#Region "properties"
   Public Property IsLinked() As Boolean
      Get
         Return mboolIsLinked
      End Get
      Set(ByVal value As Boolean)
         mboolIsLinked = value
      End Set
   End Property

   Public Property IsAvailable() As Boolean
      Get
         Return mboolIsAvailable
      End Get
      Set(ByVal value As Boolean)
         mboolIsAvailable = value
      End Set
   End Property

   Public Property Name() As String
      Get
         Return mstrName
      End Get
      Set(ByVal value As String)
         mstrName = value
      End Set
   End Property
#End Region

#Region "Constructor"
   Public Sub New()

   End Sub

   Public Sub New(ByVal Name As String, ByVal IsLinked As Boolean, ByVal IsAvailable As Boolean)
      ' Runs the parameterless constructor first, which does nothing.
      Me.New()
      mstrName = Name
      mboolIsLinked = IsLinked
      mboolIsAvailable = IsAvailable

   End Sub
#End Region

#Region "Method"

   ''' <summary>
   ''' Only another LinkedEquipmentInfo can be equal, and only when both flags and the name all
   ''' match. The name comparison is case-sensitive.
   ''' </summary>
   Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing Then Return False
      If Not (TypeOf obj Is LinkedEquipmentInfo) Then Return False

      Dim linkInfo As LinkedEquipmentInfo = CType(obj, LinkedEquipmentInfo)
      If Not mboolIsAvailable.Equals(linkInfo.IsAvailable) Then Return False
      If Not mboolIsLinked.Equals(linkInfo.IsLinked) Then Return False
      If Not mstrName.Equals(linkInfo.Name) Then Return False

      Return True
   End Function

   ''' <summary>
   ''' XOR of the three field hashes, so two objects that Equals accepts get the same value.
   ''' </summary>
   Public Overrides Function GetHashCode() As Integer
      Dim hash As Integer = 0
      hash = hash Xor mboolIsLinked.GetHashCode
      hash = hash Xor mboolIsAvailable.GetHashCode
      hash = hash Xor mstrName.GetHashCode

      Return hash

   End Function

   Public Overrides Function ToString() As String

      Return mstrName
   End Function

   ''' <summary>
   ''' Walks the values in the dictionary's enumeration order and appends each linked name followed
   ''' by a space. For example, A linked, B not and C linked give "A C ". Nothing or an empty
   ''' dictionary gives "".
   ''' </summary>
   Public Shared Function LinkedEquipmentListToString(ByVal List As Dictionary(Of String, LinkedEquipmentInfo)) As String

      If List Is Nothing Then Return ""
      Dim result As String = ""

      For Each item As LinkedEquipmentInfo In List.Values

         If item.IsLinked Then result = result & item.Name & " "

      Next

      Return result

   End Function

#End Region
End Class
End Namespace
