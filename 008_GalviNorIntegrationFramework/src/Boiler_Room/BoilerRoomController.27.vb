Namespace Boiler_Room
    Partial Public Class BoilerRoomController
        Inherits BaseFramework.Controller.AUtilityController
        Implements Boiler_Room.IHRToBoilerTunnel
        Implements IDeaeratorFormController
        Implements IEconomizerFormController
        Implements IBoilerFormController
        Implements IWaterheaterFormController
        Implements IFlashCondenserFormController

    End Class
End Namespace
