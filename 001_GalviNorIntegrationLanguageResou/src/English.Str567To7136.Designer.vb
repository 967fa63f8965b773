Option Strict On
Option Explicit On


'''<summary>
'''  Classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
'''</summary>
Partial Friend Class English
    
    '''<summary>
    '''  Environment information
    '''</summary>
    Friend Shared ReadOnly Property STR_567() As String
        Get
            Return ResourceManager.GetString("STR_567", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Operating System Distribution and Version
    '''</summary>
    Friend Shared ReadOnly Property STR_568() As String
        Get
            Return ResourceManager.GetString("STR_568", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Environment metadata
    '''</summary>
    Friend Shared ReadOnly Property STR_569() As String
        Get
            Return ResourceManager.GetString("STR_569", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Operating System Language and Region
    '''</summary>
    Friend Shared ReadOnly Property STR_570() As String
        Get
            Return ResourceManager.GetString("STR_570", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Application Language and Region
    '''</summary>
    Friend Shared ReadOnly Property STR_571() As String
        Get
            Return ResourceManager.GetString("STR_571", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Static memory
    '''</summary>
    Friend Shared ReadOnly Property STR_572() As String
        Get
            Return ResourceManager.GetString("STR_572", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Dynamic memory
    '''</summary>
    Friend Shared ReadOnly Property STR_573() As String
        Get
            Return ResourceManager.GetString("STR_573", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Main static session
    '''</summary>
    Friend Shared ReadOnly Property STR_574() As String
        Get
            Return ResourceManager.GetString("STR_574", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Main dynamic session
    '''</summary>
    Friend Shared ReadOnly Property STR_575() As String
        Get
            Return ResourceManager.GetString("STR_575", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Session information
    '''</summary>
    Friend Shared ReadOnly Property STR_576() As String
        Get
            Return ResourceManager.GetString("STR_576", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Static snapshot
    '''</summary>
    Friend Shared ReadOnly Property STR_577() As String
        Get
            Return ResourceManager.GetString("STR_577", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Dynamic snapshot
    '''</summary>
    Friend Shared ReadOnly Property STR_578() As String
        Get
            Return ResourceManager.GetString("STR_578", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Availability
    '''</summary>
    Friend Shared ReadOnly Property STR_579() As String
        Get
            Return ResourceManager.GetString("STR_579", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Unavailability
    '''</summary>
    Friend Shared ReadOnly Property STR_5792() As String
        Get
            Return ResourceManager.GetString("STR_5792", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Compatibility
    '''</summary>
    Friend Shared ReadOnly Property STR_580() As String
        Get
            Return ResourceManager.GetString("STR_580", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Incompatibility
    '''</summary>
    Friend Shared ReadOnly Property STR_581() As String
        Get
            Return ResourceManager.GetString("STR_581", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Syntax
    '''</summary>
    Friend Shared ReadOnly Property STR_582() As String
        Get
            Return ResourceManager.GetString("STR_582", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error
    '''</summary>
    Friend Shared ReadOnly Property STR_583() As String
        Get
            Return ResourceManager.GetString("STR_583", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Successfuls tests
    '''</summary>
    Friend Shared ReadOnly Property STR_584() As String
        Get
            Return ResourceManager.GetString("STR_584", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Failed tests
    '''</summary>
    Friend Shared ReadOnly Property STR_585() As String
        Get
            Return ResourceManager.GetString("STR_585", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The current current session is a dynamic session that depends on the session &apos;{0}&apos;. It needs to be recreated in
    '''order to avoid a missing session reference.
    '''  This will require {1}s of initialization (estimate), including repository synchronisation. Do you want to continue? 
    '''</summary>
    Friend Shared ReadOnly Property STR_586() As String
        Get
            Return ResourceManager.GetString("STR_586", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Failed to rebuild the dynamic session. Please recreate the session manually for the current project.
    '''Project: &apos;{0}&apos;
    '''Session: &apos;{1}&apos;
    '''</summary>
    Friend Shared ReadOnly Property STR_587() As String
        Get
            Return ResourceManager.GetString("STR_587", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot remove static session that has a child session. Please remove child dynamic session first.
    '''</summary>
    Friend Shared ReadOnly Property STR_588() As String
        Get
            Return ResourceManager.GetString("STR_588", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot remove static session that has a child session. Please remove child dynamic session first.
    '''</summary>
    Friend Shared ReadOnly Property STR_589() As String
        Get
            Return ResourceManager.GetString("STR_589", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The latest snapshot in time of the project.
    '''</summary>
    Friend Shared ReadOnly Property STR_590() As String
        Get
            Return ResourceManager.GetString("STR_590", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Reading file and loading changes...
    '''</summary>
    Friend Shared ReadOnly Property STR_591() As String
        Get
            Return ResourceManager.GetString("STR_591", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Reading file &apos;{0}&apos;...[OK].
    '''</summary>
    Friend Shared ReadOnly Property STR_592() As String
        Get
            Return ResourceManager.GetString("STR_592", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Reading file &apos;{0}&apos;...[ERROR: The file is not referenced by any session].
    '''</summary>
    Friend Shared ReadOnly Property STR_593() As String
        Get
            Return ResourceManager.GetString("STR_593", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Reading file &apos;{0}&apos;...[WARNING: The file&apos;s session id &apos;{1}&apos; does not match the reference &apos;{2}&apos;]...
    '''</summary>
    Friend Shared ReadOnly Property STR_594() As String
        Get
            Return ResourceManager.GetString("STR_594", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Reading file &apos;{0}&apos;...[WARNING: The file&apos;s session id &apos;{1}&apos; was not found in the reference]...
    '''</summary>
    Friend Shared ReadOnly Property STR_595() As String
        Get
            Return ResourceManager.GetString("STR_595", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The file has an unsupported version number. Version is {0} but the current version supported is {1}.Remove the project to continue.
    '''</summary>
    Friend Shared ReadOnly Property STR_596() As String
        Get
            Return ResourceManager.GetString("STR_596", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  {0} is not implemented.
    '''</summary>
    Friend Shared ReadOnly Property STR_597() As String
        Get
            Return ResourceManager.GetString("STR_597", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The file could not be repaired.
    '''</summary>
    Friend Shared ReadOnly Property STR_598() As String
        Get
            Return ResourceManager.GetString("STR_598", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The file has been repaired.
    '''</summary>
    Friend Shared ReadOnly Property STR_599() As String
        Get
            Return ResourceManager.GetString("STR_599", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot reload file as the file has no registered type.
    '''</summary>
    Friend Shared ReadOnly Property STR_600() As String
        Get
            Return ResourceManager.GetString("STR_600", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The 3E plus library path is required to export to XML file the reference data used by this project.
    '''</summary>
    Friend Shared ReadOnly Property STR_6000() As String
        Get
            Return ResourceManager.GetString("STR_6000", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  3E plus is not installed or detected. Cannot perform unit conversion.
    '''</summary>
    Friend Shared ReadOnly Property STR_6001() As String
        Get
            Return ResourceManager.GetString("STR_6001", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  3E plus improper installation. The 3E plus library is not located in the 3E plus installation directory.
    '''</summary>
    Friend Shared ReadOnly Property STR_6002() As String
        Get
            Return ResourceManager.GetString("STR_6002", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  3E plus is not licensed for your organization.
    '''</summary>
    Friend Shared ReadOnly Property STR_6003() As String
        Get
            Return ResourceManager.GetString("STR_6003", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No Xml file name specified. Cannot perform unit conversion.
    '''</summary>
    Friend Shared ReadOnly Property STR_6004() As String
        Get
            Return ResourceManager.GetString("STR_6004", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  At least one Xml file containing the reference data is not found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6005() As String
        Get
            Return ResourceManager.GetString("STR_6005", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot remove the session &apos;{0}&apos; as it is being used by other components, please remove the dependency first.
    '''</summary>
    Friend Shared ReadOnly Property STR_601() As String
        Get
            Return ResourceManager.GetString("STR_601", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The session &apos;{0}&apos; has changes. Do you want to save them before switching?
    '''</summary>
    Friend Shared ReadOnly Property STR_602() As String
        Get
            Return ResourceManager.GetString("STR_602", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Changing form from {0} to {1}.
    '''</summary>
    Friend Shared ReadOnly Property STR_603() As String
        Get
            Return ResourceManager.GetString("STR_603", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot synchronize session &apos;{0}&apos; as it is currently being used by the module &apos;{1}&apos;. Please close the related module before changing the session selection.
    '''</summary>
    Friend Shared ReadOnly Property STR_604() As String
        Get
            Return ResourceManager.GetString("STR_604", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Switching session to &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_605() As String
        Get
            Return ResourceManager.GetString("STR_605", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  A request has been made with a non existing module.
    '''</summary>
    Friend Shared ReadOnly Property STR_606() As String
        Get
            Return ResourceManager.GetString("STR_606", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  We are unable to update the session. Project or session is closing.
    '''</summary>
    Friend Shared ReadOnly Property STR_607() As String
        Get
            Return ResourceManager.GetString("STR_607", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No session synchronisation required.
    '''</summary>
    Friend Shared ReadOnly Property STR_608() As String
        Get
            Return ResourceManager.GetString("STR_608", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Synchronizing session &apos;{0}&apos; with changes.
    '''</summary>
    Friend Shared ReadOnly Property STR_609() As String
        Get
            Return ResourceManager.GetString("STR_609", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Synchronizing dynamic session &apos;{0}&apos; against &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_610() As String
        Get
            Return ResourceManager.GetString("STR_610", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Property &apos;{0}&apos; created.
    '''</summary>
    Friend Shared ReadOnly Property STR_6100() As String
        Get
            Return ResourceManager.GetString("STR_6100", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Library &apos;{0}&apos; created.
    '''</summary>
    Friend Shared ReadOnly Property STR_6101() As String
        Get
            Return ResourceManager.GetString("STR_6101", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Tag &apos;{0}&apos; created.
    '''</summary>
    Friend Shared ReadOnly Property STR_6102() As String
        Get
            Return ResourceManager.GetString("STR_6102", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Path &apos;{0}&apos; created.
    '''</summary>
    Friend Shared ReadOnly Property STR_6103() As String
        Get
            Return ResourceManager.GetString("STR_6103", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Section &apos;{0}&apos; created.
    '''</summary>
    Friend Shared ReadOnly Property STR_6104() As String
        Get
            Return ResourceManager.GetString("STR_6104", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The path is in conflict with an existing property.
    '''</summary>
    Friend Shared ReadOnly Property STR_6105() As String
        Get
            Return ResourceManager.GetString("STR_6105", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The path &apos;{0}&apos; is not found in the configuration file.
    '''</summary>
    Friend Shared ReadOnly Property STR_6106() As String
        Get
            Return ResourceManager.GetString("STR_6106", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The section &apos;{0}&apos; is not found in the configuration file.
    '''</summary>
    Friend Shared ReadOnly Property STR_6107() As String
        Get
            Return ResourceManager.GetString("STR_6107", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The settings property &apos;{0}&apos; is not found in the configuration file.
    '''</summary>
    Friend Shared ReadOnly Property STR_6108() As String
        Get
            Return ResourceManager.GetString("STR_6108", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The library &apos;{0}&apos; is not found in the configuration file.
    '''</summary>
    Friend Shared ReadOnly Property STR_6109() As String
        Get
            Return ResourceManager.GetString("STR_6109", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  &apos;{0}&apos; argument cannot be null.
    '''</summary>
    Friend Shared ReadOnly Property STR_611() As String
        Get
            Return ResourceManager.GetString("STR_611", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The xml configuration file does not exist or cannot be read. The configuration file path can be set using the &apos;ConfigurationProvider.ConfigurationFile&apos; static property. The path should be absolute or relative to the application root directory.
    '''</summary>
    Friend Shared ReadOnly Property STR_6110() As String
        Get
            Return ResourceManager.GetString("STR_6110", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The xml configuration file is invalid.
    '''</summary>
    Friend Shared ReadOnly Property STR_6111() As String
        Get
            Return ResourceManager.GetString("STR_6111", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  For &apos;{0}&apos; argument, the path should contains at least two non empty sections.
    '''</summary>
    Friend Shared ReadOnly Property STR_6112() As String
        Get
            Return ResourceManager.GetString("STR_6112", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The &quot;undefined&quot; default value is not accepted.
    '''</summary>
    Friend Shared ReadOnly Property STR_6113() As String
        Get
            Return ResourceManager.GetString("STR_6113", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while parsing the default value.
    '''</summary>
    Friend Shared ReadOnly Property STR_6114() As String
        Get
            Return ResourceManager.GetString("STR_6114", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while parsing the value.
    '''</summary>
    Friend Shared ReadOnly Property STR_6115() As String
        Get
            Return ResourceManager.GetString("STR_6115", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The &apos;{0}&apos; argument cannot be empty.
    '''</summary>
    Friend Shared ReadOnly Property STR_6116() As String
        Get
            Return ResourceManager.GetString("STR_6116", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The library of type &apos;{0}&apos; is not found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6117() As String
        Get
            Return ResourceManager.GetString("STR_6117", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while loading the library of type &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6118() As String
        Get
            Return ResourceManager.GetString("STR_6118", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Multiple default library were found for the type &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6119() As String
        Get
            Return ResourceManager.GetString("STR_6119", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The module &apos;{0}&apos; is not instantiated or could not open its session context:
    '''</summary>
    Friend Shared ReadOnly Property STR_612() As String
        Get
            Return ResourceManager.GetString("STR_612", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The path has no library defined or default library defined.
    '''</summary>
    Friend Shared ReadOnly Property STR_6120() As String
        Get
            Return ResourceManager.GetString("STR_6120", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The string value is not in a proper dictionary format.
    '''</summary>
    Friend Shared ReadOnly Property STR_6121() As String
        Get
            Return ResourceManager.GetString("STR_6121", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The string value is not in a proper dictionary format, &apos;{0}&apos; is a duplicated key.
    '''</summary>
    Friend Shared ReadOnly Property STR_6122() As String
        Get
            Return ResourceManager.GetString("STR_6122", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The child session with the ID &apos;{0}&apos; already exists
    '''</summary>
    Friend Shared ReadOnly Property STR_6123() As String
        Get
            Return ResourceManager.GetString("STR_6123", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot find the child session with the ID &apos;{0}&apos;
    '''</summary>
    Friend Shared ReadOnly Property STR_6124() As String
        Get
            Return ResourceManager.GetString("STR_6124", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  This path has no library defined.
    '''</summary>
    Friend Shared ReadOnly Property STR_6125() As String
        Get
            Return ResourceManager.GetString("STR_6125", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The definition of &apos;{0}&apos; is empty, hence the path must be defined in another section, see defined section &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6126() As String
        Get
            Return ResourceManager.GetString("STR_6126", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Found a path &apos;{0}&apos; in the section &apos;{1}&apos; instead of &apos;{2}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6127() As String
        Get
            Return ResourceManager.GetString("STR_6127", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The path &apos;{0}&apos; has no defined library and its default library is not accessible: {1}
    '''</summary>
    Friend Shared ReadOnly Property STR_6128() As String
        Get
            Return ResourceManager.GetString("STR_6128", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Section &apos;{0}&apos; not defined. You can defined it using the &apos;DefineSection&apos; method.
    '''</summary>
    Friend Shared ReadOnly Property STR_6129() As String
        Get
            Return ResourceManager.GetString("STR_6129", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Executing macro &apos;{0}&apos; for session &apos;{1}&apos; project file &apos;{2}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_613() As String
        Get
            Return ResourceManager.GetString("STR_613", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Multiple libraries are loaded but none is specified as default.
    '''</summary>
    Friend Shared ReadOnly Property STR_6130() As String
        Get
            Return ResourceManager.GetString("STR_6130", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Library &apos;{0}&apos; is not found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6131() As String
        Get
            Return ResourceManager.GetString("STR_6131", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Property &apos;{0}&apos; is not found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6132() As String
        Get
            Return ResourceManager.GetString("STR_6132", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Tag &apos;{0}&apos; is not found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6133() As String
        Get
            Return ResourceManager.GetString("STR_6133", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Section &apos;{0}&apos; is not found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6134() As String
        Get
            Return ResourceManager.GetString("STR_6134", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Found more than one property &apos;{0}&apos; in the library &apos;{1}&apos;, which is invalid.
    '''</summary>
    Friend Shared ReadOnly Property STR_6135() As String
        Get
            Return ResourceManager.GetString("STR_6135", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Found more than one library &apos;{0}&apos; in the library &apos;{1}&apos;, which is invalid.
    '''</summary>
    Friend Shared ReadOnly Property STR_6136() As String
        Get
            Return ResourceManager.GetString("STR_6136", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Found more than one tag &apos;{0}&apos; in the library &apos;{1}&apos;, which is invalid.
    '''</summary>
    Friend Shared ReadOnly Property STR_6137() As String
        Get
            Return ResourceManager.GetString("STR_6137", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The file &apos;{0}&apos; doesn&apos;t exist.
    '''</summary>
    Friend Shared ReadOnly Property STR_6138() As String
        Get
            Return ResourceManager.GetString("STR_6138", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Adding section &apos;{0}&apos; to the library &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6139() As String
        Get
            Return ResourceManager.GetString("STR_6139", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Removing path &apos;{0}&apos; from the library &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6140() As String
        Get
            Return ResourceManager.GetString("STR_6140", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot find or access the file &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6141() As String
        Get
            Return ResourceManager.GetString("STR_6141", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Deserializing model settings &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6142() As String
        Get
            Return ResourceManager.GetString("STR_6142", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  This method has empty arguments. This might occured in a recursion more than two times. Cannot update settings.
    '''</summary>
    Friend Shared ReadOnly Property STR_6143() As String
        Get
            Return ResourceManager.GetString("STR_6143", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The section {0} doesn&apos;t exist.
    '''</summary>
    Friend Shared ReadOnly Property STR_6144() As String
        Get
            Return ResourceManager.GetString("STR_6144", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Loading section {0}.
    '''</summary>
    Friend Shared ReadOnly Property STR_6145() As String
        Get
            Return ResourceManager.GetString("STR_6145", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Cannot load section {0}.
    '''</summary>
    Friend Shared ReadOnly Property STR_6146() As String
        Get
            Return ResourceManager.GetString("STR_6146", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Registering library, 3E plus path may have changed, make sure all property definition file are up-to-date.
    '''</summary>
    Friend Shared ReadOnly Property STR_6147() As String
        Get
            Return ResourceManager.GetString("STR_6147", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Loading the library section.
    '''</summary>
    Friend Shared ReadOnly Property STR_6148() As String
        Get
            Return ResourceManager.GetString("STR_6148", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Unloading the library section.
    '''</summary>
    Friend Shared ReadOnly Property STR_6149() As String
        Get
            Return ResourceManager.GetString("STR_6149", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not register the type, both from and to types cannot be null references.
    '''</summary>
    Friend Shared ReadOnly Property STR_6200() As String
        Get
            Return ResourceManager.GetString("STR_6200", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not register a conversion mapping from &apos;{0}&apos; to &apos;{1}&apos;. A reciprocal mapping has already been registered. Cannot reverse the existing mapping operation.
    '''</summary>
    Friend Shared ReadOnly Property STR_6201() As String
        Get
            Return ResourceManager.GetString("STR_6201", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not register more than one mapping set for the item &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6202() As String
        Get
            Return ResourceManager.GetString("STR_6202", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not perform convertion: No mapping found between the type &apos;{0}&apos; and the destination type &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6203() As String
        Get
            Return ResourceManager.GetString("STR_6203", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while registering mapping from type &apos;{0}&apos; to &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6204() As String
        Get
            Return ResourceManager.GetString("STR_6204", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Operation terminated. Mapping items and items type from &apos;{0}&apos; to &apos;{1}&apos; is required before using Xml Serialisation method.
    '''</summary>
    Friend Shared ReadOnly Property STR_6205() As String
        Get
            Return ResourceManager.GetString("STR_6205", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The string value is not in a proper dictionary format.
    '''</summary>
    Friend Shared ReadOnly Property STR_6300() As String
        Get
            Return ResourceManager.GetString("STR_6300", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The library of type &apos;{0}&apos; is not found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6301() As String
        Get
            Return ResourceManager.GetString("STR_6301", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while spliting the token (line {0}, column {1}): {2}
    '''</summary>
    Friend Shared ReadOnly Property STR_6302() As String
        Get
            Return ResourceManager.GetString("STR_6302", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Value mismatch regarding value and its deployed unit, input string should respect the following format: &quot;value,unit&quot; (line {0}, column {1}).
    '''</summary>
    Friend Shared ReadOnly Property STR_6303() As String
        Get
            Return ResourceManager.GetString("STR_6303", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No dictionary field value.
    '''</summary>
    Friend Shared ReadOnly Property STR_6304() As String
        Get
            Return ResourceManager.GetString("STR_6304", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Unmatched towken &apos;{0}&apos; at the end of the string, missing closing token (line {1}, column {2}).
    '''</summary>
    Friend Shared ReadOnly Property STR_6305() As String
        Get
            Return ResourceManager.GetString("STR_6305", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while writing the value (line {0}, column {1}): {2}
    '''</summary>
    Friend Shared ReadOnly Property STR_6306() As String
        Get
            Return ResourceManager.GetString("STR_6306", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Unexpected object parameter type, a string is expected as parameter.
    '''</summary>
    Friend Shared ReadOnly Property STR_6307() As String
        Get
            Return ResourceManager.GetString("STR_6307", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Unexpected object parameter type, a double value is expected as parameter.
    '''</summary>
    Friend Shared ReadOnly Property STR_6308() As String
        Get
            Return ResourceManager.GetString("STR_6308", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The string value is not in a proper collection format (line {0}, column {1}).
    '''</summary>
    Friend Shared ReadOnly Property STR_6309() As String
        Get
            Return ResourceManager.GetString("STR_6309", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Expecting a linq expression as parameter.
    '''</summary>
    Friend Shared ReadOnly Property STR_6310() As String
        Get
            Return ResourceManager.GetString("STR_6310", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Expecting a numeric value as first parameter.
    '''</summary>
    Friend Shared ReadOnly Property STR_6400() As String
        Get
            Return ResourceManager.GetString("STR_6400", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not convert value &apos;{0}&apos; from unit &apos;{1}&apos; to unit &apos;{2}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6401() As String
        Get
            Return ResourceManager.GetString("STR_6401", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while converting the value &apos;{0}&apos; from unit &apos;{1}&apos; to unit &apos;{2}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6402() As String
        Get
            Return ResourceManager.GetString("STR_6402", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No mapping found for the item &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6403() As String
        Get
            Return ResourceManager.GetString("STR_6403", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while converting the value &apos;{0}&apos; of the complex item &apos;{1}&apos;: {2}
    '''</summary>
    Friend Shared ReadOnly Property STR_6404() As String
        Get
            Return ResourceManager.GetString("STR_6404", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The item &apos;{0}&apos; is read-only. Cannot set value.
    '''</summary>
    Friend Shared ReadOnly Property STR_6405() As String
        Get
            Return ResourceManager.GetString("STR_6405", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The destination object type &apos;{0}&apos; requires a constructor with no parameters. [(Class)([ref]$var)...]
    '''</summary>
    Friend Shared ReadOnly Property STR_6406() As String
        Get
            Return ResourceManager.GetString("STR_6406", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The value &apos;{0}&apos; is not a valid primitive type. See &quot;Variable&quot; section for more information.
    '''</summary>
    Friend Shared ReadOnly Property STR_6407() As String
        Get
            Return ResourceManager.GetString("STR_6407", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The value pair &apos;{0}, {1}&apos; in invalid. Both key and values value should start and end with the double quote token.
    '''</summary>
    Friend Shared ReadOnly Property STR_6408() As String
        Get
            Return ResourceManager.GetString("STR_6408", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  This feature is not supported with six or more 2D array conversion.
    '''</summary>
    Friend Shared ReadOnly Property STR_6409() As String
        Get
            Return ResourceManager.GetString("STR_6409", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while converting the item &apos;{0}&apos; from type &apos;{1}&apos; to the type &apos;{2}&apos;. Item type must inherit from &apos;{3}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6410() As String
        Get
            Return ResourceManager.GetString("STR_6410", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The item &apos;{0}&apos; is not dynamic, cannot retreive or modify inner item value.
    '''</summary>
    Friend Shared ReadOnly Property STR_6411() As String
        Get
            Return ResourceManager.GetString("STR_6411", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Mapping error. Cannot find the property named &apos;{0}&apos; in the type &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6412() As String
        Get
            Return ResourceManager.GetString("STR_6412", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while serializing the array type &apos;{0}&apos;: {1}
    '''</summary>
    Friend Shared ReadOnly Property STR_6413() As String
        Get
            Return ResourceManager.GetString("STR_6413", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No mapping found for the &apos;{0}&apos; item type. Cannot serialize the array type &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6414() As String
        Get
            Return ResourceManager.GetString("STR_6414", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No &apos;Empty&apos; constructor found for the type &apos;{0}&apos;. Cannot create instance.
    '''</summary>
    Friend Shared ReadOnly Property STR_6415() As String
        Get
            Return ResourceManager.GetString("STR_6415", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Tuple type mistatch. Expecting a tuple of type &apos;{0}&apos;, instance of type &apos;{1}&apos; is found.
    '''</summary>
    Friend Shared ReadOnly Property STR_6416() As String
        Get
            Return ResourceManager.GetString("STR_6416", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while setting the tuple value &apos;{0}&apos; for the item &apos;{1}&apos;: {2}
    '''</summary>
    Friend Shared ReadOnly Property STR_6417() As String
        Get
            Return ResourceManager.GetString("STR_6417", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The item &apos;{0}&apos; is not an array type. Cannot find any array element.
    '''</summary>
    Friend Shared ReadOnly Property STR_6418() As String
        Get
            Return ResourceManager.GetString("STR_6418", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The &apos;φ0&apos; variable is not a valid primitive type.
    '''</summary>
    Friend Shared ReadOnly Property STR_6419() As String
        Get
            Return ResourceManager.GetString("STR_6419", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The type &apos;{0}&apos; in value &apos;{1}&apos; is not a list type, it does not implement the &apos;IEnumerable&apos; interface.
    '''</summary>
    Friend Shared ReadOnly Property STR_6420() As String
        Get
            Return ResourceManager.GetString("STR_6420", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not set the list value &apos;{0}&apos; to item &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6421() As String
        Get
            Return ResourceManager.GetString("STR_6421", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The list &apos;{0}&apos; is not an array type. Cannot resize the list.
    '''</summary>
    Friend Shared ReadOnly Property STR_6422() As String
        Get
            Return ResourceManager.GetString("STR_6422", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Find hard coded data conversion &apos;{0}&apos; while converting the XML item &apos;{1}&apos; from type &apos;{2}&apos;. Item input type should not inherit from &apos;{3}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6423() As String
        Get
            Return ResourceManager.GetString("STR_6423", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not initialise the conversion destination type &apos;{0}&apos;: {1}
    '''</summary>
    Friend Shared ReadOnly Property STR_6424() As String
        Get
            Return ResourceManager.GetString("STR_6424", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while converting the &apos;{0}&apos; XML item from type &apos;{1}&apos; to a valid 3EPlus variable type.
    '''</summary>
    Friend Shared ReadOnly Property STR_6425() As String
        Get
            Return ResourceManager.GetString("STR_6425", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while converting the value &apos;{0}&apos; from unit &apos;{1}&apos; to unit &apos;{2}&apos;: {3}
    '''</summary>
    Friend Shared ReadOnly Property STR_6426() As String
        Get
            Return ResourceManager.GetString("STR_6426", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No auto mapping automatic instance found between &apos;{0}&apos; and &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6500() As String
        Get
            Return ResourceManager.GetString("STR_6500", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not map field item from type &apos;{0}&apos; to &apos;{1}&apos;. Destination type requires an auto instance to be mapping instance.
    '''</summary>
    Friend Shared ReadOnly Property STR_6501() As String
        Get
            Return ResourceManager.GetString("STR_6501", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The Xml reader could not handle name space. Cannot map xml files.
    '''</summary>
    Friend Shared ReadOnly Property STR_6502() As String
        Get
            Return ResourceManager.GetString("STR_6502", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not map this Xml element into a dictionary object while Xml file name availability is not set.
    '''</summary>
    Friend Shared ReadOnly Property STR_6503() As String
        Get
            Return ResourceManager.GetString("STR_6503", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The Xml file doesn&apos;t exist &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6504() As String
        Get
            Return ResourceManager.GetString("STR_6504", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  No loaded library found in the type &apos;{0}&apos;. Please call LoadLibrary(System.Type) or LoadLibrary(System.String) before using this method.
    '''</summary>
    Friend Shared ReadOnly Property STR_6505() As String
        Get
            Return ResourceManager.GetString("STR_6505", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not load the property &apos;{0}&apos; from library &apos;{1}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6506() As String
        Get
            Return ResourceManager.GetString("STR_6506", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Error while loading property path &apos;{0}&apos;.
    '''</summary>
    Friend Shared ReadOnly Property STR_6507() As String
        Get
            Return ResourceManager.GetString("STR_6507", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  Could not load a collection of property path not belonging to the same library.
    '''</summary>
    Friend Shared ReadOnly Property STR_6508() As String
        Get
            Return ResourceManager.GetString("STR_6508", resourceCulture)
        End Get
    End Property
    
    '''<summary>
    '''  The value of the variable attribut &apos;{0}&apos; does not match the value &apos;{1}&apos; of the library &apos;{2}&apos;; current value is &apos;{3}&apos;. The property &apos;{4}&apos; will not be imported.
    '''</summary>
    Friend Shared ReadOnly Property STR_6509() As String
        Get
            Return ResourceManager.GetString("STR_6509", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6510() As String
        Get
            Return ResourceManager.GetString("STR_6510", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6511() As String
        Get
            Return ResourceManager.GetString("STR_6511", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6512() As String
        Get
            Return ResourceManager.GetString("STR_6512", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6513() As String
        Get
            Return ResourceManager.GetString("STR_6513", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6514() As String
        Get
            Return ResourceManager.GetString("STR_6514", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6515() As String
        Get
            Return ResourceManager.GetString("STR_6515", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6516() As String
        Get
            Return ResourceManager.GetString("STR_6516", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6517() As String
        Get
            Return ResourceManager.GetString("STR_6517", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6518() As String
        Get
            Return ResourceManager.GetString("STR_6518", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6519() As String
        Get
            Return ResourceManager.GetString("STR_6519", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6520() As String
        Get
            Return ResourceManager.GetString("STR_6520", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_6521() As String
        Get
            Return ResourceManager.GetString("STR_6521", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_700() As String
        Get
            Return ResourceManager.GetString("STR_700", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000() As String
        Get
            Return ResourceManager.GetString("STR_7000", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000001() As String
        Get
            Return ResourceManager.GetString("STR_7000001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000002() As String
        Get
            Return ResourceManager.GetString("STR_7000002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000003() As String
        Get
            Return ResourceManager.GetString("STR_7000003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000004() As String
        Get
            Return ResourceManager.GetString("STR_7000004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000005() As String
        Get
            Return ResourceManager.GetString("STR_7000005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000006() As String
        Get
            Return ResourceManager.GetString("STR_7000006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000007() As String
        Get
            Return ResourceManager.GetString("STR_7000007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000008() As String
        Get
            Return ResourceManager.GetString("STR_7000008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000009() As String
        Get
            Return ResourceManager.GetString("STR_7000009", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000010() As String
        Get
            Return ResourceManager.GetString("STR_7000010", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000011() As String
        Get
            Return ResourceManager.GetString("STR_7000011", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000012() As String
        Get
            Return ResourceManager.GetString("STR_7000012", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000013() As String
        Get
            Return ResourceManager.GetString("STR_7000013", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000014() As String
        Get
            Return ResourceManager.GetString("STR_7000014", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000015() As String
        Get
            Return ResourceManager.GetString("STR_7000015", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000016() As String
        Get
            Return ResourceManager.GetString("STR_7000016", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000017() As String
        Get
            Return ResourceManager.GetString("STR_7000017", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7000018() As String
        Get
            Return ResourceManager.GetString("STR_7000018", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7001() As String
        Get
            Return ResourceManager.GetString("STR_7001", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7002() As String
        Get
            Return ResourceManager.GetString("STR_7002", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7003() As String
        Get
            Return ResourceManager.GetString("STR_7003", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7004() As String
        Get
            Return ResourceManager.GetString("STR_7004", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7005() As String
        Get
            Return ResourceManager.GetString("STR_7005", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7006() As String
        Get
            Return ResourceManager.GetString("STR_7006", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7007() As String
        Get
            Return ResourceManager.GetString("STR_7007", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7008() As String
        Get
            Return ResourceManager.GetString("STR_7008", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7009() As String
        Get
            Return ResourceManager.GetString("STR_7009", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_701() As String
        Get
            Return ResourceManager.GetString("STR_701", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7010() As String
        Get
            Return ResourceManager.GetString("STR_7010", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7011() As String
        Get
            Return ResourceManager.GetString("STR_7011", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7012() As String
        Get
            Return ResourceManager.GetString("STR_7012", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7013() As String
        Get
            Return ResourceManager.GetString("STR_7013", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7014() As String
        Get
            Return ResourceManager.GetString("STR_7014", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7015() As String
        Get
            Return ResourceManager.GetString("STR_7015", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7016() As String
        Get
            Return ResourceManager.GetString("STR_7016", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7017() As String
        Get
            Return ResourceManager.GetString("STR_7017", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7018() As String
        Get
            Return ResourceManager.GetString("STR_7018", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7019() As String
        Get
            Return ResourceManager.GetString("STR_7019", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_702() As String
        Get
            Return ResourceManager.GetString("STR_702", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7020() As String
        Get
            Return ResourceManager.GetString("STR_7020", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7021() As String
        Get
            Return ResourceManager.GetString("STR_7021", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7022() As String
        Get
            Return ResourceManager.GetString("STR_7022", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7023() As String
        Get
            Return ResourceManager.GetString("STR_7023", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7024() As String
        Get
            Return ResourceManager.GetString("STR_7024", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7025() As String
        Get
            Return ResourceManager.GetString("STR_7025", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7026() As String
        Get
            Return ResourceManager.GetString("STR_7026", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7027() As String
        Get
            Return ResourceManager.GetString("STR_7027", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7028() As String
        Get
            Return ResourceManager.GetString("STR_7028", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7029() As String
        Get
            Return ResourceManager.GetString("STR_7029", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7030() As String
        Get
            Return ResourceManager.GetString("STR_7030", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7031() As String
        Get
            Return ResourceManager.GetString("STR_7031", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7032() As String
        Get
            Return ResourceManager.GetString("STR_7032", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7033() As String
        Get
            Return ResourceManager.GetString("STR_7033", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7034() As String
        Get
            Return ResourceManager.GetString("STR_7034", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7035() As String
        Get
            Return ResourceManager.GetString("STR_7035", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7100() As String
        Get
            Return ResourceManager.GetString("STR_7100", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7101() As String
        Get
            Return ResourceManager.GetString("STR_7101", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7102() As String
        Get
            Return ResourceManager.GetString("STR_7102", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7103() As String
        Get
            Return ResourceManager.GetString("STR_7103", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7104() As String
        Get
            Return ResourceManager.GetString("STR_7104", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7105() As String
        Get
            Return ResourceManager.GetString("STR_7105", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7106() As String
        Get
            Return ResourceManager.GetString("STR_7106", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7107() As String
        Get
            Return ResourceManager.GetString("STR_7107", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7108() As String
        Get
            Return ResourceManager.GetString("STR_7108", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7109() As String
        Get
            Return ResourceManager.GetString("STR_7109", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7110() As String
        Get
            Return ResourceManager.GetString("STR_7110", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7111() As String
        Get
            Return ResourceManager.GetString("STR_7111", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7112() As String
        Get
            Return ResourceManager.GetString("STR_7112", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7113() As String
        Get
            Return ResourceManager.GetString("STR_7113", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7114() As String
        Get
            Return ResourceManager.GetString("STR_7114", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7115() As String
        Get
            Return ResourceManager.GetString("STR_7115", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7116() As String
        Get
            Return ResourceManager.GetString("STR_7116", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7117() As String
        Get
            Return ResourceManager.GetString("STR_7117", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7118() As String
        Get
            Return ResourceManager.GetString("STR_7118", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7119() As String
        Get
            Return ResourceManager.GetString("STR_7119", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7120() As String
        Get
            Return ResourceManager.GetString("STR_7120", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7121() As String
        Get
            Return ResourceManager.GetString("STR_7121", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7122() As String
        Get
            Return ResourceManager.GetString("STR_7122", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7123() As String
        Get
            Return ResourceManager.GetString("STR_7123", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7124() As String
        Get
            Return ResourceManager.GetString("STR_7124", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7125() As String
        Get
            Return ResourceManager.GetString("STR_7125", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7126() As String
        Get
            Return ResourceManager.GetString("STR_7126", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7127() As String
        Get
            Return ResourceManager.GetString("STR_7127", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7128() As String
        Get
            Return ResourceManager.GetString("STR_7128", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7129() As String
        Get
            Return ResourceManager.GetString("STR_7129", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7130() As String
        Get
            Return ResourceManager.GetString("STR_7130", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7131() As String
        Get
            Return ResourceManager.GetString("STR_7131", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7132() As String
        Get
            Return ResourceManager.GetString("STR_7132", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7133() As String
        Get
            Return ResourceManager.GetString("STR_7133", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7134() As String
        Get
            Return ResourceManager.GetString("STR_7134", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7135() As String
        Get
            Return ResourceManager.GetString("STR_7135", resourceCulture)
        End Get
    End Property
    
    Friend Shared ReadOnly Property STR_7136() As String
        Get
            Return ResourceManager.GetString("STR_7136", resourceCulture)
        End Get
    End Property
    
End Class
