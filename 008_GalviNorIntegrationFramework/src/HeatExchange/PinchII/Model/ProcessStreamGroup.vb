Imports System.ComponentModel
Imports System.Windows

Namespace HeatExchange.PinchII.Model

    ''' <summary> A Stream Group whose members are process streams</summary>
    Public Class ProcessStreamGroup : Inherits StreamGroup

        '**************************************************************************************************
        '*   Public Methods, Properties, Events (implementation of abstract and interface methods) and Overrides
        '**************************************************************************************************

#Region " CONSTANTS "

        ''' <summary>XML tag for <see cref="ProcessStreamGroup">process stream group</see></summary>
        Protected Const PROPERTY_PROCESS_STREAM_GROUP As String = "ProcessStreamGroup"

        ''' <summary>Keyword indicating a process stream should be added</summary>
        Public Const PROPERTY_ADD_KEYWORD As String = "AddProcessStream"

#End Region

#Region " CONSTRUCTOR "

        ''' <summary>Creates a new instnace of a process stream group.</summary>
        ''' <remarks>Adds event handelrs</remarks>
        Public Sub New()
            MyBase.New()
            ' Runs after the base constructor, so handlers attach to a fully built group.
            Me.AddEventHandlers()
        End Sub

        ''' <summary>Creates a new instance of a process stream group, by deep copying values from an existing stream group (with all members of type process stream)</summary>
        ''' <param name="copy">The process stream group to copy.</param>
        Public Sub New(ByVal copy As StreamGroup)
            ' The base copy runs first, so the self reference set below points at this new group,
            ' not at copy.
            MyBase.New(copy)

            'properties
            UnknownCalculator.Stream = Me 'each process stream has to reference his direct object: Self
            'events
            Me.AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Adds event handlers
        ''' </summary>
        Private Sub AddEventHandlers()
            'This calls RemoveEventHandlers prior to ADDING
            'Since in Add routine there is a check to determine
            'if that particular handler was earleir added and not remove
            'removing would have no effect been fast. Make sure
            'in each CASE we are removing everything
            Me.RemoveEventHandlers()
        End Sub

        ''' <summary>
        ''' Remove event handlers
        ''' </summary>
        Private Sub RemoveEventHandlers()
        End Sub

#End Region

#Region " OVERRIDES "

        ''' <summary>
        '''   Create a clone of this stream group consisting solely of process streams.
        ''' </summary>
        ''' <returns> An exact copy of <c>this</c> containing member objects of type Process stream.</returns>
        ''' <seealso cref="System.ICloneable.Clone()" />
        Public Overrides Function Clone() As Object
            ' The copy constructor accepts any StreamGroup, and passing Me keeps the clone a
            ' ProcessStreamGroup.
            Return New ProcessStreamGroup(Me)
        End Function

        ''' <summary>Copies private variables of an existing stream group to this stream group</summary>
        ''' <param name="otherObject">
        ''' A stream group whose contents will be copied to the existing stream group excluding the member streams.
        ''' </param>
        Public Overrides Function CopyObjectProperties(ByVal otherObject As Object) As Boolean

            ' Nothing and any other StreamGroup type return False and copy nothing.
            Dim otherProcessStreamGroup As ProcessStreamGroup = TryCast(otherObject, ProcessStreamGroup)
            If otherProcessStreamGroup Is Nothing Then
                Return False
            Else

                Return MyBase.CopyObjectProperties(otherProcessStreamGroup)

            End If

        End Function

        ''' <summary>
        ''' Evaluates if this instance and say another instance are alike
        ''' </summary>
        ''' <param name="other">object to compare it to either instance of ProcessStreamGroup or not</param>
        ''' <returns>true if equal, false otherwise. For comparing the values between two different types of instances, 
        ''' false is returned.</returns>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' Also False for Nothing. Subclasses of ProcessStreamGroup pass and are then compared
            ' by the base.
            If Not TypeOf (other) Is ProcessStreamGroup Then
                Return False
            End If

            Dim otherProcessStreamGroup As ProcessStreamGroup = CType(other, ProcessStreamGroup)

            Return MyBase.Equals(other)
        End Function

        ''' <summary>Gets a hashcode for this process stream group.</summary>
        Public Overrides Function GetHashCode() As Integer
            ' Delegates to the base so groups equal under MyBase.Equals share a hash. Any field
            ' compared in Equals must be added here too.
            Return MyBase.GetHashCode()
        End Function

        ''' <summary>Accesses values of this object using Microsoft defined syntax.</summary>
        ''' <param name="columnName">a property of this object for each part of a data model.</param>
        ''' <value>Values corresponding to the column name</value>
        ''' <returns>Values corresponding to the column name</returns>
        ''' <seealso cref="System.ComponentModel.IDataErrorInfo"/>
        Default Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
            Get
                ' IDataErrorInfo lookup. The three temperature flexibility names go to the
                ' validator for error, warning and message text, and every other column falls back
                ' to the base rules.
                Select Case columnName
                    Case PROPERTY_TEMPERATURE_FLEXIBILITY
                        Return ValidationRules.TemperatureFlexibilityRule.GetValidator.ValidateError(Me)
                    Case "TemperatureFlexibilityWarning"
                        Return ValidationRules.TemperatureFlexibilityRule.GetValidator.ValidateWarning(Me)
                    Case "TemperatureFlexibilityMessage"
                        Return ValidationRules.TemperatureFlexibilityRule.GetValidator.ValidateMessage(Me)
                    Case Else
                        Return MyBase.Item(columnName)
                End Select
            End Get
        End Property

        ''' <summary>Reads the XML representation of this stream group.</summary>
        ''' <param name="reader">The object from which to read this object</param>
        ''' <remarks>Read will continue until we find the EndElement for base class XDOC. </remarks>
        Public Overrides Sub ReadXml(ByVal reader As System.Xml.XmlReader)
            ' ***** DO NOT SWAP THIS.READ AND XMLTAG *****
            ' * We need to check to see if we are already at the 
            ' * tag we are looking for. If so there is no need
            ' * for a Read. By going to Read first the reader will
            ' * skip the first tag of interest

            Dim XmlTag As String = reader.Name

            ' Cleared for one pass after MyBase.ReadXml, so the node where the base reader stopped
            ' is checked rather than skipped by another Read.
            Dim bAdvanceToNextTag As Boolean = True

            ' Steps off the opening element whose name is kept in XmlTag.
            reader.Read()
            ' Stops at end of input if the closing tag never appears.
            While Not reader.EOF

                Select Case reader.NodeType
                    Case System.Xml.XmlNodeType.Element

                        ' Other elements are not skipped as a subtree. Read walks into their
                        ' children, so a nested element with the PROPERTY_STREAMGROUP name is
                        ' still read.
                        Select Case reader.Name
                            Case PROPERTY_STREAMGROUP
                                MyBase.ReadXml(reader)
                                bAdvanceToNextTag = False
                            Case Else
                                'Skip it since we want the first property
                        End Select

                    Case Else
                        'Read next element
                End Select

                If bAdvanceToNextTag Then
                    reader.Read()
                End If

                If Not bAdvanceToNextTag Then
                    bAdvanceToNextTag = True
                End If

                ' Matches the end tag of this group by name. The extra Read leaves the caller on
                ' the following node.
                If reader.Name = XmlTag Then
                    reader.Read()
                    Return
                End If

            End While
        End Sub

        ''' <summary>Returns a representation of this stream group as an overall effluent stream of streams contained in this stream group.</summary>
        ''' <returns>A process stream group whose member streams represent the mass weighted average of streams contained in this group</returns>
        ''' <remarks>
        ''' The cp of the cumulative effluent stream is computed as the mass weighted average of cp over all streams in this group.
        ''' </remarks>
        Public Function ToEffluentStreamGroup() As EffluentStreamGroup
            Return New EffluentStreamGroup(Me)
        End Function

        ''' <summary>Writes the XML representation of this stream group.</summary>
        ''' <param name="writer">The object to which this object is written</param>
        Public Overrides Sub WriteXml(ByVal writer As System.Xml.XmlWriter)
            ' ReadXml looks for a PROPERTY_STREAMGROUP element inside this wrapper, so what the
            ' base writes here must contain it.
            writer.WriteStartElement(PROPERTY_PROCESS_STREAM_GROUP)
            MyBase.WriteXml(writer)
            writer.WriteEndElement()
        End Sub

#End Region

    End Class

End Namespace
