Namespace Boiler_Room


End Namespace
