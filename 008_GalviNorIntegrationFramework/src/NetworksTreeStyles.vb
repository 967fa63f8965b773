' Declares an empty public class named NetworksTreeStyles, with no members.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup

Public Class NetworksTreeStyles

End Class
