' Holds the data shared by every fuel kind and caches the derived combustion values. While its
' custom flag is off, CO2, HHV or LHV is produced by the subclass's Calculate method when a read
' finds the stored value at zero. The result is then kept until the flag is cleared or the value
' is set again. A set custom flag makes the getter return the stored value unchanged. Name and
' Category read from the language table when their index is nonzero, otherwise from the stored
' text. The constructors build a zeroed default, copy another IFuel, or derive a custom fuel that
' records the source's ID as its prototype.
Imports System.Xml.Serialization
Imports GalviNor.Units

Namespace Fuel

    ''' <summary>
    ''' The XmlInclude list lets XmlSerializer write and read each of these subclasses through a
    ''' member typed as AFuel.
    ''' </summary>
    <Serializable>
    <XmlInclude(GetType(GasFuel))>
    <XmlInclude(GetType(SolidFuel))>
    <XmlInclude(GetType(MixedFuelPercentage))>
    <XmlInclude(GetType(MixedFuelFlow))>
    <XmlInclude(GetType(ElectricFuel))>
    Public MustInherit Class AFuel
        Implements IFuel, IEquatable(Of IFuel)

        Private _Density As GalviNor.Units.Density
        Private _CategoryIndex As Integer
        Private _Cost As EnergyCost
        Private _ID As Guid
        Private _IsCustom As Boolean
        Private _NameIndex As Integer
        Private _PrototypeID As Guid
        Private _Selected As Boolean
        Private _Properties As FuelProperties
        Private _HasCustomCO2 As Boolean = False
        Private _HasCustomHHV As Boolean = False
        Private _HasCustomLHV As Boolean = False
        ''' <summary>
        ''' Zero in kJ/kg marks HHV and LHV as not yet calculated; the getters replace it with the
        ''' subclass result on first read.
        ''' </summary>
        Private _HHV As LatentHeat = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
        Private _LHV As LatentHeat = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
        ''' <summary>
        ''' The CO2 cache starts at zero, which the CO2 getter treats as not calculated, the same as
        ''' a ratio that is not a valid number.
        ''' </summary>
        Private _CO2 As Co2Ratio = New Co2Ratio(0D, LatentHeat.OneGigaJoulePerKilo(), Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
        Private _Category As String = ""
        Private _Name As String = ""

        ''' <summary>
        ''' The cached getters below can call these overrides from within this class's constructors,
        ''' before a subclass's own field initialisers have run, so overrides must cope with
        ''' subclass fields that are still Nothing.
        ''' </summary>
        Public MustOverride Function CalculateDensity() As GalviNor.Units.Density Implements IFuel.CalculateDensity
        Public MustOverride Function CalculateCO2Emissions() As Co2Ratio Implements IFuel.CalculateCO2Emissions
        Public MustOverride Function CalculateHHV() As LatentHeat Implements IFuel.CalculateHHV
        Public MustOverride Function CalculateLHV() As LatentHeat Implements IFuel.CalculateLHV
        Public MustOverride Function Clone() As Object Implements ICloneable.Clone

        ''' <summary>
        ''' Overridable so a subclass can compute density on demand; the default constructor reads
        ''' it through this property when building the initial cost.
        ''' </summary>
        Public Overridable Property Density As GalviNor.Units.Density Implements IFuel.Density
            Get
                Return _Density
            End Get
            Set(value As GalviNor.Units.Density)
                _Density = value
            End Set
        End Property

        Public Property CategoryIndex As Integer Implements IFuel.CategoryIndex
            Get
                Return _CategoryIndex
            End Get
            Set(value As Integer)
                _CategoryIndex = value
            End Set
        End Property

        Public Overridable Property Cost As EnergyCost Implements IFuel.Cost
            Get
                Return _Cost
            End Get
            Set(value As EnergyCost)
                _Cost = value
            End Set
        End Property

        Public Property ID As Guid Implements INameID.ID
            Get
                Return _ID
            End Get
            Set(value As Guid)
                _ID = value
            End Set
        End Property

        Public Property IsCustom As Boolean Implements IFuel.IsCustom
            Get
                Return _IsCustom
            End Get
            Set(value As Boolean)
                _IsCustom = value
            End Set
        End Property

        Public Property NameIndex As Integer Implements IFuel.NameIndex
            Get
                Return _NameIndex
            End Get
            Set(value As Integer)
                _NameIndex = value
            End Set
        End Property

        Public Property PrototypeID As Guid Implements IFuel.PrototypeID
            Get
                Return _PrototypeID
            End Get
            Set(value As Guid)
                _PrototypeID = value
            End Set
        End Property

        Public Property Selected As Boolean Implements IFuel.Selected
            Get
                Return _Selected
            End Get
            Set(value As Boolean)
                _Selected = value
            End Set
        End Property

        Public Overridable Property Properties As FuelProperties Implements IFuel.Properties
            Get
                Return _Properties
            End Get
            Set(value As FuelProperties)
                _Properties = value
            End Set
        End Property

        ''' <summary>
        ''' A nonzero CategoryIndex wins over the stored text; assigning text clears the index so
        ''' the text is used from then on.
        ''' </summary>
        Public Property Category As String Implements IFuel.Category
            Get
                If CategoryIndex <> 0 Then
                    Return Language.Language.GetString(CategoryIndex)
                Else
                    Return _Category
                End If
            End Get
            Set(value As String)
                _Category = value
                CategoryIndex = 0
            End Set
        End Property

        Public Property CO2 As Co2Ratio Implements IFuel.CO2
            Get
                ' Recalculation runs only for non-custom values, and also when the stored ratio
                ' fails Co2Ratio.IsValidNumber; the result is cached in the field, so a read can
                ' change state.
                If HasCustomCO2 Then
                    Return _CO2
                Else
                    If _CO2.Value(Co2Ratio.Co2RatioUnit.KilogramPerKilogram) = 0D Or Not Co2Ratio.IsValidNumber(_CO2) Then
                        _CO2 = CalculateCO2Emissions()
                    End If
                    Return _CO2
                End If
            End Get
            Set(value As Co2Ratio)
                _CO2 = value
            End Set
        End Property

        Public Property HHV As LatentHeat Implements IFuel.HHV
            Get
                If HasCustomHHV Then
                    Return _HHV
                Else
                    ' Only an exact zero triggers recalculation, so a calculated HHV that is
                    ' itself zero is recomputed on every read.
                    If _HHV.Value(LatentHeat.Unit.KiloJouleKilo) = 0D Then
                        _HHV = CalculateHHV()
                    End If
                    Return _HHV
                End If
            End Get
            Set(value As LatentHeat)
                _HHV = value
            End Set
        End Property

        Public Property LHV As LatentHeat Implements IFuel.LHV
            Get
                If HasCustomLHV Then
                    Return _LHV
                Else
                    ' Same rule as HHV: zero means not yet calculated.
                    If _LHV.Value(LatentHeat.Unit.KiloJouleKilo) = 0D Then
                        _LHV = CalculateLHV()
                    End If
                    Return _LHV
                End If
            End Get
            Set(value As LatentHeat)
                _LHV = value
            End Set
        End Property

        Public Property Name As String Implements INameID.Name
            Get
                ' Same index-over-text rule as Category.
                If NameIndex <> 0 Then
                    Return Language.Language.GetString(NameIndex)
                Else
                    Return _Name
                End If
            End Get
            Set(value As String)
                _Name = value
                NameIndex = 0
            End Set
        End Property

        Public Property HasCustomCO2 As Boolean Implements IFuel.HasCustomCO2
            Get
                Return _HasCustomCO2
            End Get
            Set(value As Boolean)
                ' Clearing the flag discards the stored custom value at once by recalculating it;
                ' setting the flag keeps whatever value is stored.
                _HasCustomCO2 = value
                If Not value Then
                    _CO2 = CalculateCO2Emissions()
                End If
            End Set
        End Property

        Public Property HasCustomHHV As Boolean Implements IFuel.HasCustomHHV
            Get
                Return _HasCustomHHV
            End Get
            Set(value As Boolean)
                _HasCustomHHV = value
                If Not value Then
                    _HHV = CalculateHHV()
                End If
            End Set
        End Property

        Public Property HasCustomLHV As Boolean Implements IFuel.HasCustomLHV
            Get
                Return _HasCustomLHV
            End Get
            Set(value As Boolean)
                _HasCustomLHV = value
                If Not value Then
                    _LHV = CalculateLHV()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Builds a zeroed fuel, then fills HHV and LHV from a default FuelProperties and sets a
        ''' zero cost per GJ on a 1 kJ/kg basis with the current density.
        ''' </summary>
        Protected Sub New()
            _Category = ""
            _HasCustomHHV = False
            _HasCustomLHV = False
            _HasCustomCO2 = False
            HHV = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
            LHV = New LatentHeat(0D, LatentHeat.Unit.KiloJouleKilo)
            _Density = New GalviNor.Units.Density(0D, GalviNor.Units.Density.Unit.KiloPerCubicMeter)
            _CO2 = New Co2Ratio(0D, LatentHeat.OneGigaJoulePerKilo(), Co2Ratio.Co2RatioUnit.KilogramPerKilogram)
            _Selected = False
            Dim props As New FuelProperties()
            ' These overwrite the zero values set above with those computed by a default
            ' FuelProperties.
            HHV = New LatentHeat(props.CalculateHHV())
            LHV = New LatentHeat(props.CalculateLHV())
            _Properties = props
            ' Density is overridable, so a subclass's getter runs here, before that subclass's
            ' fields are initialised.
            _Cost = New EnergyCost(0D, New LatentHeat(1D, LatentHeat.Unit.KiloJouleKilo), EnergyCost.EnergyUnit.DollarPerGigaJoule, Density)
            _Category = ""
        End Sub

        ''' <summary>
        ''' Copies another fuel's data, cloning each unit value so the two fuels do not share them;
        ''' Nothing leaves the default state. Reading value.CO2, HHV and LHV goes through the
        ''' source's getters and may first calculate and cache them there.
        ''' </summary>
        Protected Sub New(value As IFuel)
            Me.New()
            If value IsNot Nothing Then
                ' Assigning text through Name and Category sets both indexes to zero, so the copy
                ' keeps the resolved text rather than the source's indexes.
                Name = value.Name
                ID = value.ID
                Category = value.Category
                CO2 = CType(value.CO2.Clone(), Co2Ratio)
                Density = CType(value.Density.Clone(), GalviNor.Units.Density)
                Cost = CType(value.Cost.Clone(), EnergyCost)
                ' Flags are written to the fields directly because the property setters would
                ' recalculate and overwrite the values just copied.
                _HasCustomCO2 = value.HasCustomCO2
                _HasCustomHHV = value.HasCustomHHV
                _HasCustomLHV = value.HasCustomLHV
                IsCustom = value.IsCustom
                PrototypeID = value.PrototypeID
                Selected = value.Selected
                HHV = CType(value.HHV.Clone(), LatentHeat)
                LHV = CType(value.LHV.Clone(), LatentHeat)
                Me.Properties = CType(value.Properties.Clone(), FuelProperties)
                ' A non-custom value of exactly 1 in kJ/kg (or kg/kg for CO2) is replaced by the
                ' figure computed from the copied properties.
                If HHV.Value(LatentHeat.Unit.KiloJouleKilo) = 1D And Not HasCustomHHV Then
                    HHV = Properties.CalculateHHV()
                End If
                If LHV.Value(LatentHeat.Unit.KiloJouleKilo) = 1D And Not HasCustomLHV Then
                    LHV = Properties.CalculateLHV()
                End If
                If CO2.Value(Co2Ratio.Co2RatioUnit.KilogramPerKilogram) = 1D And Not HasCustomCO2 Then
                    CO2 = Properties.CalculateCO2Ratio()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Derives a new custom fuel from value: the name is replaced, IsCustom is set and the
        ''' source ID becomes the prototype. value must not be Nothing here, since value.ID is read
        ''' after the base copy.
        ''' </summary>
        Protected Sub New(value As IFuel, name As String)
            Me.New(value)
            Me.Name = name
            PrototypeID = value.ID
            IsCustom = True
        End Sub

        ''' <summary>
        ''' As above, but the name comes from the language table through nameIndex.
        ''' </summary>
        Protected Sub New(value As IFuel, nameIndex As Integer)
            Me.New(value)
            Me.NameIndex = nameIndex
            PrototypeID = value.ID
            IsCustom = True
        End Sub

        ''' <summary>
        ''' Any IFuel, not only an AFuel, is compared field by field through the typed overload.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            ElseIf TypeOf obj Is IFuel Then
                Return Equals(DirectCast(obj, IFuel))
            Else
                Return False
            End If
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function

        ''' <summary>
        ''' Combines a subset of the fields Equals compares, so equal fuels hash alike; ID takes no
        ''' part in either. CO2, HHV and LHV count only when custom, since otherwise they are
        ''' recalculated values.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = PrototypeID.GetHashCode()
            hash = hash Xor Name.GetHashCode()
            hash = hash Xor Category.GetHashCode()
            hash = hash Xor Density.GetHashCode()
            hash = hash Xor Cost.GetHashCode()
            hash = hash Xor Properties.GetHashCode()
            If HasCustomCO2 Then
                hash = hash Xor CO2.GetHashCode()
            End If
            If HasCustomHHV Then
                hash = hash Xor HHV.GetHashCode()
            End If
            If HasCustomLHV Then
                hash = hash Xor LHV.GetHashCode()
            End If
            ' Boolean hash codes are 0 or 1, so each flag gets its own offset to keep flags from
            ' cancelling each other: HasCustomCO2 True gives 7310, False gives 7309.
            hash = hash Xor (HasCustomCO2.GetHashCode() + 7309)
            hash = hash Xor (HasCustomHHV.GetHashCode() + 7541)
            hash = hash Xor (HasCustomLHV.GetHashCode() + 4229)
            hash = hash Xor (IsCustom.GetHashCode() + 6553)
            hash = hash Xor (Selected.GetHashCode() + 8779)
            Return hash
        End Function

        ''' <summary>
        ''' Compares every property through its getter, which can trigger lazy recalculation on both
        ''' fuels; ID and the two indexes are not compared, but the resolved Name and Category texts
        ''' are.
        ''' </summary>
        Public Overloads Function Equals(other As IFuel) As Boolean Implements IEquatable(Of IFuel).Equals
            If other Is Nothing Then
                Return False
            ElseIf Not Category.Equals(other.Category) Then
                Return False
            ElseIf Not CO2.Equals(other.CO2) Then
                Return False
            ElseIf Not Density.Equals(other.Density) Then
                Return False
            ElseIf Not Cost.Equals(other.Cost) Then
                Return False
            ElseIf Not HasCustomCO2.Equals(other.HasCustomCO2) Then
                Return False
            ElseIf Not HasCustomHHV.Equals(other.HasCustomHHV) Then
                Return False
            ElseIf Not HasCustomLHV.Equals(other.HasCustomLHV) Then
                Return False
            ElseIf Not HHV.Equals(other.HHV) Then
                Return False
            ElseIf Not LHV.Equals(other.LHV) Then
                Return False
            ElseIf Not IsCustom.Equals(other.IsCustom) Then
                Return False
            ElseIf Not PrototypeID.Equals(other.PrototypeID) Then
                Return False
            ElseIf Not Properties.Equals(other.Properties) Then
                Return False
            ElseIf Not Selected.Equals(other.Selected) Then
                Return False
            ElseIf Not Name.Equals(other.Name) Then
                Return False
            Else
                Return True
            End If
        End Function

    End Class

End Namespace
