' Stand-in for TD.SandBar.ToolbarItemBase: an item of a tool bar, menu or status bar, shown through a WinForms ToolStripItem.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace TD.SandBar

    ''' <summary>
    ''' An item of a bar. It is shown by one or more ToolStripItems (Parts), preceded by a separator
    ''' that shows when BeginGroup is set.
    ''' </summary>
    Public MustInherit Class ToolbarItemBase
        Inherits Component

        Friend ReadOnly Separator As New ToolStripSeparator()
        Private mblnBeginGroup As Boolean
        Private mblnVisible As Boolean = True
        Private mobjTag As Object

        Protected Sub New()
            Separator.Available = False
        End Sub

        ''' <summary>The item that carries the text, image and tool tip.</summary>
        Protected MustOverride ReadOnly Property MainItem() As ToolStripItem

        ''' <summary>Every ToolStripItem that shows this item, in order.</summary>
        Friend Overridable Function Parts() As ToolStripItem()
            Return New ToolStripItem() {MainItem}
        End Function

        Public Overridable Property Text() As String
            Get
                Return MainItem.Text
            End Get
            Set(ByVal value As String)
                MainItem.Text = value
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return MainItem.Image
            End Get
            Set(ByVal value As Image)
                MainItem.Image = value
            End Set
        End Property

        Public Property ToolTipText() As String
            Get
                Return MainItem.ToolTipText
            End Get
            Set(ByVal value As String)
                MainItem.ToolTipText = value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return MainItem.Enabled
            End Get
            Set(ByVal value As Boolean)
                For Each objPart As ToolStripItem In Parts()
                    objPart.Enabled = value
                Next
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return mblnVisible
            End Get
            Set(ByVal value As Boolean)
                mblnVisible = value
                For Each objPart As ToolStripItem In Parts()
                    objPart.Available = value
                Next
                Separator.Available = mblnBeginGroup AndAlso mblnVisible
            End Set
        End Property

        ''' <summary>A separator is drawn before an item that begins a group.</summary>
        Public Property BeginGroup() As Boolean
            Get
                Return mblnBeginGroup
            End Get
            Set(ByVal value As Boolean)
                mblnBeginGroup = value
                Separator.Available = mblnBeginGroup AndAlso mblnVisible
            End Set
        End Property

        Public Property Tag() As Object
            Get
                Return mobjTag
            End Get
            Set(ByVal value As Object)
                mobjTag = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The items of a bar or of a menu. Every change is copied to the ToolStripItemCollection that
    ''' shows them.
    ''' </summary>
    Public Class ToolbarItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ToolbarItemBase)

        Private ReadOnly mcolHost As ToolStripItemCollection
        Private ReadOnly mobjOwner As Control

        Friend Sub New(ByVal Host As ToolStripItemCollection, ByVal Owner As Control)
            mcolHost = Host
            mobjOwner = Owner
        End Sub

        Public Sub AddRange(ByVal Items() As ToolbarItemBase)
            For Each objItem As ToolbarItemBase In Items
                MyBase.Items.Add(objItem)
            Next
            Rebuild()
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ToolbarItemBase)
            MyBase.InsertItem(index, item)
            Rebuild()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As ToolbarItemBase)
            MyBase.SetItem(index, item)
            Rebuild()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            Rebuild()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Rebuild()
        End Sub

        Private Sub Rebuild()
            mcolHost.Clear()
            For Each objItem As ToolbarItemBase In Me
                mcolHost.Add(objItem.Separator)
                mcolHost.AddRange(objItem.Parts())
            Next
            ' The bar's width changes with its items, so the container places its bars again.
            If mobjOwner IsNot Nothing AndAlso mobjOwner.Parent IsNot Nothing Then mobjOwner.Parent.PerformLayout()
        End Sub

    End Class

End Namespace
