' A disposable, observable graph link between two items identified by Guid; To is bracketed
' because it is a VB keyword.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Model

Namespace HeatExchange.PinchII.Model
    Public Interface IGraphLink
        Inherits BaseFramework.Model.IPropertyChanged, IEquipment, IDisposable

        Property From As Guid
        Property [To] As Guid

    End Interface
End Namespace
