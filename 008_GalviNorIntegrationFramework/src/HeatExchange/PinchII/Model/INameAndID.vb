' A name paired with a Guid identifier, marked CLS-compliant.
Namespace HeatExchange.PinchII.Model
    <CLSCompliant(True)>
    Public Interface INameAndID
        Property Name As String
        Property GUID As Guid
    End Interface
End Namespace
