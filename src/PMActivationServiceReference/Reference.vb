' Defines the data contracts for a product activation call: a request body carrying a product key
' and registrant details, and a reply reporting the activation code, success and whether the key
' was accepted. The DataContractSerializer writes and reads both types in the sequence their Order
' values set. The reply raises PropertyChanged only when a setter stores a changed value, and it
' keeps reply elements it does not recognise in ExtensionData.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.ServiceModel


Namespace PMActivationServiceReference
    
    ''' <summary>
    ''' Also marked Serializable, so the attributes on its fields control binary serialization
    ''' separately from the data contract.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ActivationReturn", [Namespace]:="https://iossvc.songservice.example"),  _
     System.SerializableAttribute()>  _
    Public Class ActivationReturn
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Left out of binary serialization; it exists only to hold unrecognised elements for the
        ''' data contract serializer.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets binary deserialization accept older data that lacks this field.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private activationCodeField As String
        
        Private successField As Boolean
        
        Private productKeyAcceptedField As Boolean
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue False leaves the element out of the XML when the code is Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property activationCode() As String
            Get
                Return Me.activationCodeField
            End Get
            Set
                ' ReferenceEquals compares instances, not text, so assigning a different string
                ' object with the same characters still raises the event.
                If (Object.ReferenceEquals(Me.activationCodeField, value) <> true) Then
                    Me.activationCodeField = value
                    Me.RaisePropertyChanged("activationCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' IsRequired makes deserialization fail when the success element is absent, rather than
        ''' quietly defaulting to False.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property success() As Boolean
            Get
                Return Me.successField
            End Get
            Set
                ' The event fires only on a real change, for example False to True; setting True
                ' again fires nothing.
                If (Me.successField.Equals(value) <> true) Then
                    Me.successField = value
                    Me.RaisePropertyChanged("success")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Members without an Order are written first, then Order 2, so this element follows
        ''' activationCode and success.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true, Order:=2)>  _
        Public Property productKeyAccepted() As Boolean
            Get
                Return Me.productKeyAcceptedField
            End Get
            Set
                If (Me.productKeyAcceptedField.Equals(value) <> true) Then
                    Me.productKeyAcceptedField = value
                    Me.RaisePropertyChanged("productKeyAccepted")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters need no null check.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Body of the activation request; its eight members are written in Order 0 to 7.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.Runtime.Serialization.DataContractAttribute([Namespace]:="https://iossvc.songservice.example")>  _
    Public Class activateProductRequestBody
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=0)>  _
        Public productKey As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=1)>  _
        Public emailAddress As String
        
        ''' <summary>
        ''' platform has no EmitDefaultValue setting, so it is always written, even when it is 0.
        ''' The string members are omitted when they are Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(Order:=2)>  _
        Public platform As Integer
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=3)>  _
        Public title As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=4)>  _
        Public forename As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=5)>  _
        Public surname As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=6)>  _
        Public organisation As String
        
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false, Order:=7)>  _
        Public country As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Copies each argument into its matching field; every string may be Nothing, in which case
        ''' the element is left out of the message.
        ''' </summary>
        Public Sub New(ByVal productKey As String, ByVal emailAddress As String, ByVal platform As Integer, ByVal title As String, ByVal forename As String, ByVal surname As String, ByVal organisation As String, ByVal country As String)
            MyBase.New
            Me.productKey = productKey
            Me.emailAddress = emailAddress
            Me.platform = platform
            Me.title = title
            Me.forename = forename
            Me.surname = surname
            Me.organisation = organisation
            Me.country = country
        End Sub
    End Class
End Namespace
