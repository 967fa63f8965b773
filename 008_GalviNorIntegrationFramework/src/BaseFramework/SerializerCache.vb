Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.XPath

Namespace BaseFramework
''' <summary>
''' Assure la mise en cache de données nécessaires à la sérialisation.
''' Cet objet module n'impose aucune contrainte à l'environnement externe.
''' Ainsi, l'appel à MakeCache() peut se faire directement dans un constructeur statique ou encore
''' comme un Task To Be Done ou encore une tâche en arrière-plan.
''' </summary>
Public Module SerializerCache
    ''' <summary>
    ''' Task passes one Object state argument, so the value travels boxed in this structure.
    ''' </summary>
    Private Structure WorkingUnit
        Public Property Serializer As XmlSerializer
        Public Property Value As Object
        Public Sub New(Value As Object)
            Me.Value = Value
        End Sub
    End Structure

    Public Sub MakeCache()
        Try
            'Les classes ci dessous sont des objets simples, sans dépendences et peuvent être sérialisés.
            CacheValue(New HeatExchange.PinchII.PinchIIController())                               'Mise en cache de Totalink
            CacheValue(New HeatExchange.PinchII.PinchIIUnitManager())

            CacheValue(New HeatExchange.PinchII.Model.OriginalNetwork())                                   'Sérialisation de base
            CacheValue(New HeatExchange.PinchII.Model.TargetingNetwork())
            CacheValue(New HeatExchange.PinchII.Model.RetrofitNetwork())
            CacheValue(New HeatExchange.PinchII.Model.PinchIIModel())
            CacheValue(New HeatExchange.PinchII.Model.NetworkItemsDictionnary())
            CacheValue(New HeatExchange.PinchII.Model.ProcessStreamGroup())
            CacheValue(New HeatExchange.PinchII.Model.EffluentStreamGroup())
            CacheValue(New HeatExchange.PinchII.Model.PinchStream())
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub CacheValue(Value As Object)
        Try
            If Value Is Nothing Then _
               Throw New ArgumentNullException("Value")
            ' Errors thrown inside the task stay on the task and never reach this Catch.
            Dim tsk As New Task(AddressOf MakeSerializer, New WorkingUnit(Value))
            tsk.Start()

        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString)
        End Try
    End Sub

    Private Sub MakeSerializer(data As Object)
        ' State of any other type is ignored.
        If (TypeOf data Is WorkingUnit) Then
            ' Unboxing gives a copy, so setting Serializer here does not reach the caller.
            Dim unit As WorkingUnit = CType(data, WorkingUnit)
            ' Building an XmlSerializer for the type and serializing once does that type's
            ' one-time setup now. The temp file only gives the output somewhere to go.
            Dim temp As String = Path.GetTempFileName()

            Dim writer As New XmlTextWriter(New StreamWriter(temp))
            Try
                unit.Serializer = New XmlSerializer(unit.Value.GetType())
                unit.Serializer.Serialize(writer, unit.Value)

            Finally
                writer.Flush()
                writer.Close()
                File.Delete(temp)
            End Try

        End If
    End Sub
End Module
End Namespace
