Imports GalviNor.Util

''' <summary>
''' Plant tree panel. The designer creates one root node, which PlantNode reads and replaces.
''' </summary>
Public Class frmArborescence
    '=========================================================================
    ' Class generation / Termination
    '=========================================================================
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        'on rends les couleur semi transparentes
        'il créer de l'anti aliasing
        ImageList1 = SetImageListTransparency(ImageList1, TreeView1.BackColor)
        TreeView1.Nodes(0).ImageKey = "ProcessStreamIco_16x16px.png"
    End Sub

    '=========================================================================
    ' Properties
    '=========================================================================

    Public Property MainArborescence() As System.Windows.Forms.TreeView
        Get
            Return TreeView1
        End Get
        Set(ByVal Value As System.Windows.Forms.TreeView)
            TreeView1 = Value

        End Set
    End Property

    ''' <summary>
    ''' The root node of the plant tree.
    ''' </summary>
    Public Property PlantNode() As TreeNode
        Get
            ' Throws if the tree has no root node.
            Return TreeView1.Nodes(0)
        End Get
        Set(ByVal Value As TreeNode)
            ' Clear drops the selection, so it is saved first and reassigned once the new root is
            ' added, if the saved node still belongs to the tree.
            Dim objSelectedNode As TreeNode = TreeView1.SelectedNode
            TreeView1.Nodes.Clear()
            TreeView1.Nodes.Add(Value)
            If objSelectedNode IsNot Nothing AndAlso objSelectedNode.TreeView Is TreeView1 Then TreeView1.SelectedNode = objSelectedNode
        End Set
    End Property

End Class
