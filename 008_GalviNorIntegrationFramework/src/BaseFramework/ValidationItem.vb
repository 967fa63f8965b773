Imports System.ComponentModel

Imports GalviNor.Util.Collections
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace BaseFramework
''' <summary>
''' As a structure, assigning a ValidationItem copies its fields, including the PropertyChanged
''' handler list; handlers added to one copy afterwards are not raised by the other.
''' </summary>
<CLSCompliant(True)> _
Public Structure ValidationItem
    Implements INotifyPropertyChanged

    Private _Id As Guid
    Property Id As Guid
        Get
            Return _Id
        End Get
        Set(value As Guid)
            _Id = value
            ' Me is boxed as the sender, so handlers receive a copy of the item, and changes made
            ' through it do not reach the caller's variable.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Id"))
        End Set
    End Property

    Private _Name As String
    Property Name As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Name"))
        End Set
    End Property


    Private _Comment As String
    Property Comment As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Comment"))
        End Set
    End Property
    
    Private _Severity As enumSeverity
    Public Property Severity As enumSeverity
        Get
            Return _Severity
        End Get
        Set(value As enumSeverity)
            _Severity = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Severity"))
        End Set
    End Property

    Private _PropertyID As Integer
    Property PropertyID As Integer
        Get
            Return _PropertyID
        End Get
        Set(value As Integer)
            _PropertyID = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("PropertyID"))
        End Set
    End Property

    Private _ObjectType As BaseEquipmentType
    Public Property ObjectType As BaseEquipmentType
        Get
            Return _ObjectType
        End Get
        Set(value As BaseEquipmentType)
            _ObjectType = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("ObjectType"))
        End Set
    End Property


    ''' <summary>
    ''' Codes a validation item carries in PropertyID when its message names no input field (field ids are 0 or more).
    ''' </summary>
    Public Enum enumMessage
        ''' <summary>The value is invalid or incorrect.</summary>
        RC_INVALID_INCORRECT_VALUE = -2
    End Enum

    ''' <summary>
    ''' A name alone with its object type as a number: the items that clear a name's rows from the error log.
    ''' </summary>
    Public Sub New(name As String, objectType As Integer)
        Me.New(name, "", -1, CType(objectType, BaseEquipmentType))
    End Sub
    ''' <summary>
    ''' The property ID and the object type as numbers (the error log's clearing items give -1 for both).
    ''' </summary>
    Public Sub New(name As String, comment As String, propertyID As Integer, objectType As Integer)
        Me.New(name, comment, enumSeverity.Warning, propertyID, CType(objectType, BaseEquipmentType))
    End Sub
    Public Sub New(name As String, Optional objectType As BaseEquipmentType = BaseEquipmentType.NONE)
        ' With no comment given, the comment is empty and PropertyID is -1.
        Me.New(name, "", -1, objectType)
    End Sub
    Public Sub New(name As String, comment As String, Optional intPropertyID As Integer = -1, Optional objectType As BaseEquipmentType = BaseEquipmentType.NONE)
        ' When no severity is given, it defaults to Warning.
        Me.New(name, comment, enumSeverity.Warning, intPropertyID, objectType)
    End Sub
    ''' <summary>
    ''' A severity and an object type without a property ID (PropertyID is -1).
    ''' </summary>
    Public Sub New(name As String, comment As String, severity As enumSeverity, objectType As BaseEquipmentType)
        Me.New(name, comment, severity, -1, objectType)
    End Sub
    Public Sub New(name As String, comment As String, severity As enumSeverity, Optional propertyID As Integer = -1, Optional objectType As BaseEquipmentType = BaseEquipmentType.NONE)
        Me.Name = name
        Me.Comment = comment
        Me.Severity = severity
        Me.PropertyID = propertyID
        Me.ObjectType = objectType
    End Sub
    ''' <summary>
    ''' Only Name and Comment are returned, in that order; severity, property ID and object type are
    ''' left out.
    ''' </summary>
    Public Function ToSubItems() As String()
        Return New String() {Name, Comment}
    End Function

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
End Structure

End Namespace
