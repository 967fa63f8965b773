' Stand-in for the small TD.SandDock types: enums, event arguments, docking rules and layout systems.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace TD.SandDock

    ''' <summary>The side a tab group is split off to.</summary>
    Public Enum DockSide
        Top
        Bottom
        Left
        Right
    End Enum

    ''' <summary>How a document is opened.</summary>
    Public Enum WindowOpenMethod
        OnScreenSelect
    End Enum

    ''' <summary>Where a dockable window may go.</summary>
    Public Class DockingRules
        Private mblnAllowFloat As Boolean = True

        Public Property AllowFloat() As Boolean
            Get
                Return mblnAllowFloat
            End Get
            Set(ByVal value As Boolean)
                mblnAllowFloat = value
            End Set
        End Property
    End Class

    Public Delegate Sub DockControlClosingEventHandler(ByVal sender As Object, ByVal e As DockControlClosingEventArgs)

    ''' <summary>Raised before a dock control closes; Cancel keeps it open.</summary>
    Public Class DockControlClosingEventArgs
        Inherits CancelEventArgs

        Private ReadOnly mobjDockControl As DockControl

        Public Sub New(ByVal DockControl As DockControl, ByVal Cancel As Boolean)
            MyBase.New(Cancel)
            mobjDockControl = DockControl
        End Sub

        Public ReadOnly Property DockControl() As DockControl
            Get
                Return mobjDockControl
            End Get
        End Property
    End Class

    Public Delegate Sub ShowControlContextMenuEventHandler(ByVal sender As Object, ByVal e As ShowControlContextMenuEventArgs)

    ''' <summary>A right click on a tab: the control and the point, in the control's coordinates.</summary>
    Public Class ShowControlContextMenuEventArgs
        Inherits EventArgs

        Private ReadOnly mobjDockControl As DockControl
        Private ReadOnly mobjPosition As Point

        Public Sub New(ByVal DockControl As DockControl, ByVal Position As Point)
            mobjDockControl = DockControl
            mobjPosition = Position
        End Sub

        Public ReadOnly Property DockControl() As DockControl
            Get
                Return mobjDockControl
            End Get
        End Property

        Public ReadOnly Property Position() As Point
            Get
                Return mobjPosition
            End Get
        End Property
    End Class

    ''' <summary>A node of a container's layout.</summary>
    Public MustInherit Class LayoutSystemBase
        Private mobjWorkingSize As SizeF

        Public Property WorkingSize() As SizeF
            Get
                Return mobjWorkingSize
            End Get
            Set(ByVal value As SizeF)
                mobjWorkingSize = value
            End Set
        End Property
    End Class

    ''' <summary>A group of dock controls shown in one place, one of them selected.</summary>
    Public Class ControlLayoutSystem
        Inherits LayoutSystemBase

        Private ReadOnly mlstControls As New List(Of DockControl)
        Private mobjSelectedControl As DockControl

        Public Sub New()
        End Sub

        Public Sub New(ByVal WorkingSize As SizeF, ByVal Controls() As DockControl, ByVal SelectedControl As DockControl)
            Me.WorkingSize = WorkingSize
            For Each objControl As DockControl In Controls
                mlstControls.Add(objControl)
                objControl.LayoutSystemInternal = Me
            Next
            mobjSelectedControl = SelectedControl
        End Sub

        Public ReadOnly Property Controls() As List(Of DockControl)
            Get
                Return mlstControls
            End Get
        End Property

        Public Property SelectedControl() As DockControl
            Get
                Return mobjSelectedControl
            End Get
            Set(ByVal value As DockControl)
                mobjSelectedControl = value
            End Set
        End Property
    End Class

    ''' <summary>Layout systems side by side or one above the other.</summary>
    Public Class SplitLayoutSystem
        Inherits LayoutSystemBase

        Private ReadOnly mlstLayoutSystems As New List(Of LayoutSystemBase)
        Private menumOrientation As Orientation

        Public Sub New(ByVal WorkingSize As SizeF, ByVal SplitMode As Orientation, ByVal LayoutSystems() As LayoutSystemBase)
            Me.WorkingSize = WorkingSize
            menumOrientation = SplitMode
            mlstLayoutSystems.AddRange(LayoutSystems)
        End Sub

        Public ReadOnly Property LayoutSystems() As List(Of LayoutSystemBase)
            Get
                Return mlstLayoutSystems
            End Get
        End Property

        Public ReadOnly Property SplitMode() As Orientation
            Get
                Return menumOrientation
            End Get
        End Property
    End Class

    ''' <summary>The small cross that closes a window or a document.</summary>
    Friend Class CloseGlyph
        Inherits Control

        Public Sub New()
            Size = New Size(16, 16)
            Cursor = Cursors.Hand
            TabStop = False
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using objPen As New Pen(ForeColor, 2)
                e.Graphics.DrawLine(objPen, 4, 4, Width - 5, Height - 5)
                e.Graphics.DrawLine(objPen, Width - 5, 4, 4, Height - 5)
            End Using
        End Sub
    End Class

End Namespace
