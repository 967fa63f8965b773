' Defines WPF routed UI commands for diagram, unit, stream and network actions, spread over four
' classes whose commands are all held in shared fields. Each class's shared constructor creates
' its RoutedUICommand objects once, giving each an initial label from ResourcesUtil.GetString in
' LanguageSelection.Current. Every public property calls that class's Translate before returning
' its command. The label is therefore re-read in the current language on each access, and a
' language switch shows up on the next read. Callers use the properties, which always return the
' same command objects.
Imports System.Windows
Imports System.Windows.Input

Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.CustomCommands

    ''' <summary>
    ''' Holds the diagram commands; an instance carries no state, so callers use the shared
    ''' properties directly.
    ''' </summary>
    Public Class GoXamCommands
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigned once in the shared constructor and never replaced; only its Text changes
        ''' afterwards.
        ''' </summary>
        Private Shared _ResetZoom As RoutedUICommand

        ''' <summary>
        ''' Refreshes all three labels, not just this one, then returns the same command object each
        ''' time, so bindings keep a stable reference.
        ''' </summary>
        Public Shared ReadOnly Property ResetZoom() As RoutedUICommand
            Get
                Translate()
                Return _ResetZoom
            End Get
        End Property

        Private Shared _Copy As RoutedUICommand

        Public Shared ReadOnly Property Copy() As RoutedUICommand
            Get
                Translate()
                Return _Copy
            End Get
        End Property

        Private Shared _SaveAs As RoutedUICommand

        Public Shared ReadOnly Property SaveAs() As RoutedUICommand
            Get
                Translate()
                Return _SaveAs
            End Get
        End Property

        ''' <summary>
        ''' Keys passed to ResourcesUtil.GetString. The constructor and Translate must use the same
        ''' key for a command, or its first label would differ from the one shown after the first
        ''' property read.
        ''' </summary>
        Private Const STR_RESET_ZOOM = 7027
        Private Const STR_COPY_CLIPBOARD = 14183
        Private Const STR_SAVE_AS = 13166

        ''' <summary>
        ''' Runs before the first use of any shared member, including a direct call to Translate, so
        ''' the fields are never Nothing when Translate dereferences them.
        ''' </summary>
        Shared Sub New()

            ' Each command gets its own empty gesture collection, so none of these three has a
            ' default keyboard shortcut. The variable is pointed at a fresh collection before each
            ' command rather than reusing one.
            Dim inputs As New InputGestureCollection

            Dim text As String = ResourcesUtil.GetString(STR_RESET_ZOOM, LanguageSelection.Current)

            ' The name and owner type identify the command to WPF; the text is only the visible
            ' label and may change later.
            _ResetZoom = New RoutedUICommand(text, "ResetZoom", GetType(GoXamCommands), inputs)

            inputs = New InputGestureCollection

            text = ResourcesUtil.GetString(STR_COPY_CLIPBOARD, LanguageSelection.Current)

            _Copy = New RoutedUICommand(text, "Copy", GetType(GoXamCommands), inputs)

            inputs = New InputGestureCollection

            text = ResourcesUtil.GetString(STR_SAVE_AS, LanguageSelection.Current)

            _SaveAs = New RoutedUICommand(text, "SaveAs", GetType(GoXamCommands), inputs)

        End Sub

        ''' <summary>
        ''' Overwrites Text of all three commands from the current language. It can be called after
        ''' a language change to refresh labels before any property is read again.
        ''' </summary>
        Public Shared Sub Translate()
            _ResetZoom.Text = ResourcesUtil.GetString(STR_RESET_ZOOM, LanguageSelection.Current)
            _Copy.Text = ResourcesUtil.GetString(STR_COPY_CLIPBOARD, LanguageSelection.Current)
            _SaveAs.Text = ResourcesUtil.GetString(STR_SAVE_AS, LanguageSelection.Current)
        End Sub
    End Class

    ''' <summary>
    ''' Holds Edit and Delete commands for units, built and refreshed the same way as the other
    ''' classes.
    ''' </summary>
    Public Class IUnitCommands

        Public Sub New()
        End Sub

        Private Shared _Edit As RoutedUICommand

        Public Shared ReadOnly Property Edit() As RoutedUICommand

            Get
                ' Like the other getters, refreshes both labels rather than only the one being
                ' returned.
                Translate()
                Return _Edit
            End Get

        End Property

        Private Shared _Delete As RoutedUICommand

        Public Shared ReadOnly Property Delete() As RoutedUICommand

            Get
                Translate()
                Return _Delete
            End Get

        End Property

        Private Const STR_DELETE = 1062

        ''' <summary>
        ''' Same key StreamCommands uses for its Edit command, so both labels show identical text in
        ''' every language.
        ''' </summary>
        Private Const STR_EDIT = 13176

        ''' <summary>
        ''' Builds Delete before Edit; the order does not matter because each command only reads its
        ''' own resource key.
        ''' </summary>
        Shared Sub New()

            Dim inputs As New InputGestureCollection

            Dim text As String = ResourcesUtil.GetString(STR_DELETE, LanguageSelection.Current)

            _Delete = New RoutedUICommand(text, "Delete", GetType(NetworkCommands), inputs)

            inputs = New InputGestureCollection

            text = ResourcesUtil.GetString(STR_EDIT, LanguageSelection.Current)

            _Edit = New RoutedUICommand(text, "Edit", GetType(StreamCommands), inputs)
        End Sub

        Public Shared Sub Translate()
            _Delete.Text = ResourcesUtil.GetString(STR_DELETE, LanguageSelection.Current)
            _Edit.Text = ResourcesUtil.GetString(STR_EDIT, LanguageSelection.Current)
        End Sub

    End Class

    ''' <summary>
    ''' Holds the stream commands. These cover creating process, effluent or utility streams,
    ''' deleting a stream or branch, editing, and converting between effluent and process.
    ''' </summary>
    Public Class StreamCommands

        Public Sub New()
        End Sub

        Private Shared _ConvertEffluentToProcess As RoutedUICommand

        Public Shared ReadOnly Property ConvertEffluentToProcess() As RoutedUICommand
            Get
                ' Calls Translate, which re-reads all eight labels on every access to any one of
                ' these properties.
                Translate()
                Return _ConvertEffluentToProcess
            End Get
        End Property

        Private Shared _ConvertProcessToEffluent As RoutedUICommand

        Public Shared ReadOnly Property ConvertProcessToEffluent() As RoutedUICommand
            Get
                Translate()
                Return _ConvertProcessToEffluent
            End Get
        End Property

        Private Shared _Delete As RoutedUICommand

        Public Shared ReadOnly Property Delete() As RoutedUICommand
            Get
                Translate()
                Return _Delete
            End Get
        End Property

        Private Shared _DeleteBranch As RoutedUICommand

        Public Shared ReadOnly Property DeleteBranch() As RoutedUICommand
            Get
                Translate()
                Return _DeleteBranch
            End Get
        End Property

        Private Shared _Edit As RoutedUICommand

        Public Shared ReadOnly Property Edit() As RoutedUICommand
            Get
                Translate()
                Return _Edit
            End Get
        End Property

        Private Shared _NewEffluentStream As RoutedUICommand

        Public Shared ReadOnly Property NewEffluentStream() As RoutedUICommand
            Get
                Translate()
                Return _NewEffluentStream
            End Get
        End Property

        Private Shared _NewProcessStream As RoutedUICommand

        Public Shared ReadOnly Property NewProcessStream() As RoutedUICommand
            Get
                Translate()
                Return _NewProcessStream
            End Get
        End Property

        Private Shared _NewUtilityStream As RoutedUICommand

        Public Shared ReadOnly Property NewUtilityStream() As RoutedUICommand
            Get
                Translate()
                Return _NewUtilityStream
            End Get
        End Property

        Private Const STR_NEW_PROCESS_STREAM = 13160
        Private Const STR_NEW_EFFLUENT_STREAM = 13161
        ''' <summary>
        ''' Same key NetworkCommands uses for its Delete command, so the two labels match.
        ''' </summary>
        Private Const STR_DELETE_COMMAND = 557
        Private Const STR_DELETE_BRANCH = 13326
        Private Const STR_EDIT = 13176
        ''' <summary>
        ''' The constant names the target kind, while the command name gives the direction. So
        ''' STR_CONVERT_TO_EFFLUENT labels ConvertProcessToEffluent, and STR_CONVERT_TO_PROCESS
        ''' labels ConvertEffluentToProcess.
        ''' </summary>
        Private Const STR_CONVERT_TO_EFFLUENT = 13174
        Private Const STR_CONVERT_TO_PROCESS = 13175
        Private Const STR_NEW_UTILITY_STREAM = 13274

        ''' <summary>
        ''' Creates one empty gesture collection per command, so none of the eight stream commands
        ''' carries a default keyboard shortcut.
        ''' </summary>
        Shared Sub New()

            Dim inputs1 As New InputGestureCollection

            _NewProcessStream = New RoutedUICommand(ResourcesUtil.GetString(STR_NEW_PROCESS_STREAM, LanguageSelection.Current), "NewProcessStream", GetType(StreamCommands), inputs1)

            Dim inputs2 As New InputGestureCollection

            _NewEffluentStream = New RoutedUICommand(ResourcesUtil.GetString(STR_NEW_EFFLUENT_STREAM, LanguageSelection.Current), "NewEffluentStream", GetType(StreamCommands), inputs2)

            Dim inputs3 As New InputGestureCollection

            _NewUtilityStream = New RoutedUICommand(ResourcesUtil.GetString(STR_NEW_UTILITY_STREAM, LanguageSelection.Current), "NewUtilityStream", GetType(StreamCommands), inputs3)

            Dim inputsD As New InputGestureCollection

            _Delete = New RoutedUICommand(ResourcesUtil.GetString(STR_DELETE_COMMAND, LanguageSelection.Current), "Delete", GetType(StreamCommands), inputsD)

            Dim inputsDB As New InputGestureCollection

            _DeleteBranch = New RoutedUICommand(ResourcesUtil.GetString(STR_DELETE_BRANCH, LanguageSelection.Current), "DeleteBranch", GetType(StreamCommands), inputsDB)

            Dim inputsEdit As New InputGestureCollection

            _Edit = New RoutedUICommand(ResourcesUtil.GetString(STR_EDIT, LanguageSelection.Current), "Edit", GetType(StreamCommands), inputsEdit)

            Dim inputsE As New InputGestureCollection

            _ConvertEffluentToProcess = New RoutedUICommand(ResourcesUtil.GetString(STR_CONVERT_TO_PROCESS, LanguageSelection.Current), "ConvertEffluentToProcess", GetType(StreamCommands), inputsE)

            Dim inputsTO As New InputGestureCollection

            _ConvertProcessToEffluent = New RoutedUICommand(ResourcesUtil.GetString(STR_CONVERT_TO_EFFLUENT, LanguageSelection.Current), "ConvertProcessToEffluent", GetType(StreamCommands), inputsTO)

        End Sub

        ''' <summary>
        ''' Must use the same key per field as the shared constructor. Swapping two keys here would
        ''' swap the labels only after the first property read, since construction would still show
        ''' the right text.
        ''' </summary>
        Public Shared Sub Translate()

            _NewProcessStream.Text = ResourcesUtil.GetString(STR_NEW_PROCESS_STREAM, LanguageSelection.Current)
            _NewEffluentStream.Text = ResourcesUtil.GetString(STR_NEW_EFFLUENT_STREAM, LanguageSelection.Current)
            _NewUtilityStream.Text = ResourcesUtil.GetString(STR_NEW_UTILITY_STREAM, LanguageSelection.Current)
            _Delete.Text = ResourcesUtil.GetString(STR_DELETE_COMMAND, LanguageSelection.Current)
            _DeleteBranch.Text = ResourcesUtil.GetString(STR_DELETE_BRANCH, LanguageSelection.Current)
            _Edit.Text = ResourcesUtil.GetString(STR_EDIT, LanguageSelection.Current)
            _ConvertEffluentToProcess.Text = ResourcesUtil.GetString(STR_CONVERT_TO_PROCESS, LanguageSelection.Current)
            _ConvertProcessToEffluent.Text = ResourcesUtil.GetString(STR_CONVERT_TO_EFFLUENT, LanguageSelection.Current)
        End Sub

    End Class

    ''' <summary>
    ''' Holds network-level commands; unlike the other classes, two of these carry default key
    ''' gestures.
    ''' </summary>
    Public Class NetworkCommands

#Region "Singleton"

        ''' <summary>
        ''' Has no instance state; the commands live only in shared fields, so every instance sees
        ''' the same commands.
        ''' </summary>
        Public Sub New()
        End Sub

#End Region

#Region "Commands"

        Private Shared _CopyAsNewRoot As RoutedUICommand

        Public Shared ReadOnly Property CopyAsNewRoot() As RoutedUICommand
            Get
                ' Refreshes all ten labels on each read of any network command property.
                Translate()
                Return _CopyAsNewRoot
            End Get
        End Property

        Private Shared _Delete As RoutedUICommand

        Public Shared ReadOnly Property Delete() As RoutedUICommand
            Get
                Translate()
                Return _Delete
            End Get
        End Property

        Private Shared _Duplicate As RoutedUICommand

        Public Shared ReadOnly Property Duplicate() As RoutedUICommand
            Get
                Translate()
                Return _Duplicate
            End Get
        End Property

        Private Shared _Import As RoutedUICommand

        Public Shared ReadOnly Property Import() As RoutedUICommand
            Get
                Translate()
                Return _Import
            End Get
        End Property

        Private Shared _Lock As RoutedUICommand

        Public Shared ReadOnly Property Lock() As RoutedUICommand
            Get
                Translate()
                Return _Lock
            End Get
        End Property

        Private Shared _New As RoutedUICommand

        ''' <summary>
        ''' The brackets escape New, a Visual Basic keyword, so it can serve as a property name.
        ''' </summary>
        Public Shared ReadOnly Property [New]() As RoutedUICommand
            Get
                Translate()
                Return _New
            End Get
        End Property

        Private Shared _Rename As RoutedUICommand

        Public Shared ReadOnly Property Rename() As RoutedUICommand
            Get
                Translate()
                Return _Rename
            End Get
        End Property

        Private Shared _Unlock As RoutedUICommand

        Public Shared ReadOnly Property Unlock() As RoutedUICommand
            Get
                Translate()
                Return _Unlock
            End Get
        End Property

        Private Shared _Print As RoutedUICommand

        Public Shared ReadOnly Property Print() As RoutedUICommand
            Get
                Translate()
                Return _Print
            End Get
        End Property

        Private Shared _ShowPDF As RoutedUICommand

        Public Shared ReadOnly Property ShowPDF() As RoutedUICommand
            Get
                Translate()
                Return _ShowPDF
            End Get
        End Property

#End Region

#Region "LiteralsIds"

        ''' <summary>
        ''' Resource keys for the labels; the shared constructor and Translate must pass the same
        ''' key for each command.
        ''' </summary>
        Private Const STR_COPYASNEWROOT_COMMAND = 13024
        Private Const STR_DELETE_COMMAND = 557
        Private Const STR_DUPLICATE_COMMAND = 558
        Private Const STR_IMPORT_COMMAND = 13020
        Private Const STR_LOCK_COMMAND = 13022
        Private Const STR_NEW_COMMAND = 3304
        Private Const STR_RENAME_COMMAND = 563
        Private Const STR_UNLOCK_COMMAND = 13023
        Private Const STR_PRINT = 578
        Private Const STR_SHOW_PDF = 579

#End Region

#Region "Shared Constructor"

        ''' <summary>
        ''' Runs once, before any shared member is used, so Translate finds all ten fields assigned.
        ''' </summary>
        Shared Sub New()

            Dim inputs1 As New InputGestureCollection
            _CopyAsNewRoot = New RoutedUICommand(ResourcesUtil.GetString(STR_COPYASNEWROOT_COMMAND, LanguageSelection.Current), "CopyAsNewRoot", GetType(NetworkCommands), inputs1)

            Dim inputs2 As New InputGestureCollection
            ' Binds the Delete key with no modifier; "Del" is the display string WPF shows for the
            ' gesture, for example beside a menu item.
            inputs2.Add(New KeyGesture(Key.Delete, ModifierKeys.None, "Del"))
            _Delete = New RoutedUICommand(ResourcesUtil.GetString(STR_DELETE_COMMAND, LanguageSelection.Current), "Delete", GetType(NetworkCommands), inputs2)

            Dim inputs3 As New InputGestureCollection
            _Duplicate = New RoutedUICommand(ResourcesUtil.GetString(STR_DUPLICATE_COMMAND, LanguageSelection.Current), "Duplicate", GetType(NetworkCommands), inputs3)

            Dim inputs4 As New InputGestureCollection
            _Import = New RoutedUICommand(ResourcesUtil.GetString(STR_IMPORT_COMMAND, LanguageSelection.Current), "Import", GetType(NetworkCommands), inputs4)

            Dim inputs5 As New InputGestureCollection
            _Lock = New RoutedUICommand(ResourcesUtil.GetString(STR_LOCK_COMMAND, LanguageSelection.Current), "Lock", GetType(NetworkCommands), inputs5)

            Dim inputs6 As New InputGestureCollection
            ' Ctrl+N triggers New; "Ctrl+N" is the text shown for that gesture.
            inputs6.Add(New KeyGesture(Key.N, ModifierKeys.Control, "Ctrl+N"))
            _New = New RoutedUICommand(ResourcesUtil.GetString(STR_NEW_COMMAND, LanguageSelection.Current), "New", GetType(NetworkCommands), inputs6)


            Dim inputs7 As New InputGestureCollection
            _Rename = New RoutedUICommand(ResourcesUtil.GetString(STR_RENAME_COMMAND, LanguageSelection.Current), "Rename", GetType(NetworkCommands), inputs7)

            Dim inputs8 As New InputGestureCollection
            _Unlock = New RoutedUICommand(ResourcesUtil.GetString(STR_UNLOCK_COMMAND, LanguageSelection.Current), "Unlock", GetType(NetworkCommands), inputs8)


            ' Print and ShowPDF get empty collections like most commands here, leaving Delete and
            ' New as the only commands in this class with gestures.
            Dim inputsPrint As New InputGestureCollection
            _Print = New RoutedUICommand(ResourcesUtil.GetString(STR_PRINT, LanguageSelection.Current), "Print", GetType(NetworkCommands), inputsPrint)

            Dim inputsShowPDF As New InputGestureCollection
            _ShowPDF = New RoutedUICommand(ResourcesUtil.GetString(STR_SHOW_PDF, LanguageSelection.Current), "ShowPDF", GetType(NetworkCommands), inputsShowPDF)

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Overwrites only Text of every network command from LanguageSelection.Current; name,
        ''' owner type and gestures stay as the shared constructor set them.
        ''' </summary>
        Public Shared Sub Translate()
            _CopyAsNewRoot.Text = ResourcesUtil.GetString(STR_COPYASNEWROOT_COMMAND, LanguageSelection.Current)
            _Delete.Text = ResourcesUtil.GetString(STR_DELETE_COMMAND, LanguageSelection.Current)
            _Duplicate.Text = ResourcesUtil.GetString(STR_DUPLICATE_COMMAND, LanguageSelection.Current)
            _Import.Text = ResourcesUtil.GetString(STR_IMPORT_COMMAND, LanguageSelection.Current)
            _Lock.Text = ResourcesUtil.GetString(STR_LOCK_COMMAND, LanguageSelection.Current)
            _New.Text = ResourcesUtil.GetString(STR_NEW_COMMAND, LanguageSelection.Current)
            _Rename.Text = ResourcesUtil.GetString(STR_RENAME_COMMAND, LanguageSelection.Current)
            _Unlock.Text = ResourcesUtil.GetString(STR_UNLOCK_COMMAND, LanguageSelection.Current)
            _Print.Text = ResourcesUtil.GetString(STR_PRINT, LanguageSelection.Current)
            _ShowPDF.Text = ResourcesUtil.GetString(STR_SHOW_PDF, LanguageSelection.Current)
        End Sub

#End Region

    End Class

End Namespace
