' Keeps the base and proposed deaerators in two fields and turns each into the text of its own
' label. Setting either property stores the object and redraws only that label, and the
' constructor draws both before any deaerator is assigned.
Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.Deaerator_System
''' <summary>
''' Shows the base and proposed deaerators the boiler-room controller hands it: name, operating
''' temperature and pressure. RefreshBase / RefreshProposed redraw one side; an empty side is
''' left blank.
''' </summary>
Partial Public Class frmDeaeratorResults

#Region "Members"
    'String ID
    Private Const STR_BASE_CASE As Integer = 1202
    Private Const STR_PROPOSED_CASE As Integer = 1203

    Private mobjBaseDeaerator As IDeaerator
    Private mobjProposedDeaerator As IDeaerator
#End Region

#Region "Constructors"
    Public Sub New()
        InitializeComponent()
        ' No deaerator is assigned yet, so both labels start out showing only their localized case
        ' titles.
        RefreshBase()
        RefreshProposed()
    End Sub
#End Region

#Region "Properties"
    Public Property Base As IDeaerator
        Get
            Return mobjBaseDeaerator
        End Get
        Set(ByVal value As IDeaerator)
            ' The field is written first because the refresh reads it, not the value passed.
            mobjBaseDeaerator = value
            RefreshBase()
        End Set
    End Property

    Public Property Proposed As IDeaerator
        Get
            Return mobjProposedDeaerator
        End Get
        Set(ByVal value As IDeaerator)
            mobjProposedDeaerator = value
            RefreshProposed()
        End Set
    End Property
#End Region

#Region "Methods"
    Public Sub RefreshBase()
        lblBase.Text = DescribeDeaerator(ResourcesUtil.GetString(STR_BASE_CASE), mobjBaseDeaerator)
    End Sub

    Public Sub RefreshProposed()
        lblProposed.Text = DescribeDeaerator(ResourcesUtil.GetString(STR_PROPOSED_CASE), mobjProposedDeaerator)
    End Sub

    Private Shared Function DescribeDeaerator(ByVal Title As String, ByVal Deaerator As IDeaerator) As String
        ' A missing deaerator yields the title alone, so the label keeps one line.
        If Deaerator Is Nothing Then Return Title
        ' Otherwise four CRLF-separated lines follow: title, name, then temperature and pressure,
        ' each formatted with a space and its current unit symbol.
        Return String.Concat(Title, vbCrLf, Deaerator.Name, vbCrLf,
                             UnitUtil.FormatNumber(Deaerator.Temperature), " ", Deaerator.Temperature.CurrentUnitSymbol, vbCrLf,
                             UnitUtil.FormatNumber(Deaerator.Pressure), " ", Deaerator.Pressure.CurrentUnitSymbol)
    End Function
#End Region

End Class
End Namespace
