Option Strict On
Option Explicit On

Imports System.Runtime.Serialization


''' <summary>
''' RespuestaTFD is the reply shape shared by eight IWSTFD operations, from TimbrarCFDI through
''' ConsultarTimbrePorReferencia. An instance does not record which operation produced it, so code
''' that reads PDFResultado or XMLResultado must keep track of the call itself.
''' DataContractSerializer builds an instance from the SOAP body by matching element names against
''' the DataContract Name and Namespace given here, then assigns each DataMember through its
''' property setter.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaTFD", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RespuestaTFD
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' DataContractSerializer fills this through the ExtensionData property while reading a reply
    ''' and writes it back when the same object is serialized again. It starts as Nothing and stays
    ''' Nothing when the reply holds only the four declared members.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Holds the service's error text. The DataMember attribute sits on the property, so
    ''' DataContractSerializer assigns through the setter. Binary deserialization writes this field
    ''' directly, bypasses the setter, and raises no event.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MensajeErrorField As String
    
    ''' <summary>
    ''' Starts False on a new instance and on any reply that omits the element, so it reads as
    ''' failure until the service sends True.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OperacionExitosaField As Boolean
    
    ''' <summary>
    ''' The contract types it as a plain string, so any non-text content must arrive already
    ''' text-encoded. The class stores it exactly as received and does no decoding or length checks.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PDFResultadoField As String
    
    ''' <summary>
    ''' Kept as unparsed text. Any XML parsing, and any errors that parsing raises, happen in the
    ''' caller and not here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private XMLResultadoField As String
    
    ''' <summary>
    ''' Browsable(False) hides the member from property grids and designers that list properties.
    ''' The serializer still reaches it through the IExtensibleDataObject interface.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MensajeError() As String
        Get
            Return Me.MensajeErrorField
        End Get
        Set
            ' In Visual Basic the = operator treats an empty string and Nothing as equal, but they
            ' are different references here. Changing MensajeError from Nothing to an empty string
            ' therefore stores it and raises PropertyChanged, even though a later test with =
            ' would call the two equal.
            If (Object.ReferenceEquals(Me.MensajeErrorField, value) = false) Then
                Me.MensajeErrorField = value
                ' The event fires after the field is written, so a handler that reads MensajeError
                ' during the event already sees the new value.
                Me.RaisePropertyChanged("MensajeError")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OperacionExitosa() As Boolean
        Get
            Return Me.OperacionExitosaField
        End Get
        Set
            ' Boolean.Equals compares values. Assigning False over False raises nothing, and only
            ' a real flip, such as False to True, stores the value and raises the event.
            If (Me.OperacionExitosaField.Equals(value) = false) Then
                Me.OperacionExitosaField = value
                Me.RaisePropertyChanged("OperacionExitosa")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property PDFResultado() As String
        Get
            Return Me.PDFResultadoField
        End Get
        Set
            ' Each deserialization produces new string instances. Copying PDFResultado from a
            ' fresh reply onto an object that holds a reply of equal content therefore always
            ' replaces the reference and raises the event.
            If (Object.ReferenceEquals(Me.PDFResultadoField, value) = false) Then
                Me.PDFResultadoField = value
                Me.RaisePropertyChanged("PDFResultado")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property XMLResultado() As String
        Get
            Return Me.XMLResultadoField
        End Get
        Set
            ' Handlers run synchronously inside this setter. If a handler throws, the exception
            ' leaves the assignment after the field has already changed, so the new XMLResultado
            ' stays stored.
            If (Object.ReferenceEquals(Me.XMLResultadoField, value) = false) Then
                Me.XMLResultadoField = value
                Me.RaisePropertyChanged("XMLResultado")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Each instance has its own subscriber list. A reply object that the serializer has just built
    ''' arrives with no subscribers, so nothing is notified of the values set while it was being
    ''' read.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Every setter passes its own property name as a literal string. Renaming a property without
    ''' changing its literal leaves the event announcing the old name.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' RespuestaCancelacion is the reply type of CancelarCFDI. It has the same MensajeError and
''' OperacionExitosa members as RespuestaTFD, but it carries XMLAcuse in place of PDFResultado and
''' XMLResultado. The two classes share no base type or interface beyond the framework ones, so code
''' that handles both must treat each one separately.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaCancelacion", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RespuestaCancelacion
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' ExtensionDataObject has no public members. Callers can hand it on to another object, but
    ''' they cannot inspect or edit the unknown elements it holds.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' A single error string for the whole request, not one per entry in listaCFDI. The type itself
    ''' therefore gives no per-item status for the strings that were sent.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MensajeErrorField As String
    
    ''' <summary>
    ''' One flag covers the entire CancelarCFDI call rather than each item in listaCFDI. It is also
    ''' False when the reply leaves the element out.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OperacionExitosaField As Boolean
    
    ''' <summary>
    ''' The acknowledgement is kept as received text. This class neither parses it nor checks that
    ''' it is well-formed XML.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private XMLAcuseField As String
    
    ''' <summary>
    ''' The property exists to satisfy IExtensibleDataObject. The serializer is its main reader and
    ''' writer, and application code normally leaves it untouched.
    ''' </summary>
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MensajeError() As String
        Get
            Return Me.MensajeErrorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MensajeErrorField, value) = false) Then
                Me.MensajeErrorField = value
                Me.RaisePropertyChanged("MensajeError")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OperacionExitosa() As Boolean
        Get
            Return Me.OperacionExitosaField
        End Get
        Set
            ' Value comparison, as in the other reply types. The first assignment of True to a new
            ' instance raises the event, and a second assignment of True raises nothing.
            If (Me.OperacionExitosaField.Equals(value) = false) Then
                Me.OperacionExitosaField = value
                Me.RaisePropertyChanged("OperacionExitosa")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property XMLAcuse() As String
        Get
            Return Me.XMLAcuseField
        End Get
        Set
            ' The event is raised before the setter returns, so the caller's next statement runs
            ' only after every handler has finished.
            If (Object.ReferenceEquals(Me.XMLAcuseField, value) = false) Then
                Me.XMLAcuseField = value
                Me.RaisePropertyChanged("XMLAcuse")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Protected rather than Private, so a derived class can raise the event for its own
    ''' properties. The class is not declared NotInheritable.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' RespuestaCancelacionAsincrona is the reply type of CancelacionAsincrona. Instead of an
''' acknowledgement it returns Referencia, a string whose type matches the referencia parameter of
''' EstatusCancelacionAsincrona. That operation's reply carries Referencia again, along with Estatus
''' and XMLAcuse. The code links the two steps only through this name and type.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaCancelacionAsincrona", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RespuestaCancelacionAsincrona
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Error text for the submit step alone. A later status query returns its own MensajeError in a
    ''' separate object, and neither one overwrites the other.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MensajeErrorField As String
    
    ''' <summary>
    ''' False here describes only the submit call. It is a separate value from the OperacionExitosa
    ''' of any later status query.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OperacionExitosaField As Boolean
    
    ''' <summary>
    ''' Held only as text. It is not trimmed, parsed or compared here, so it should be passed on
    ''' exactly as received if it is to be matched later.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ReferenciaField As String
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MensajeError() As String
        Get
            Return Me.MensajeErrorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MensajeErrorField, value) = false) Then
                Me.MensajeErrorField = value
                Me.RaisePropertyChanged("MensajeError")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OperacionExitosa() As Boolean
        Get
            Return Me.OperacionExitosaField
        End Get
        Set
            If (Me.OperacionExitosaField.Equals(value) = false) Then
                Me.OperacionExitosaField = value
                Me.RaisePropertyChanged("OperacionExitosa")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Referencia() As String
        Get
            Return Me.ReferenciaField
        End Get
        Set
            ' Because this is a reference comparison, storing a Referencia read from a status
            ' reply over the one from this reply raises the event even when both hold the same
            ' text. Each string came from its own deserialization.
            If (Object.ReferenceEquals(Me.ReferenciaField, value) = false) Then
                Me.ReferenciaField = value
                Me.RaisePropertyChanged("Referencia")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class


''' <summary>
''' The Name and Namespace must match the service's contract exactly. If either differs, the
''' service's elements no longer match these members, and every property comes back at its
''' default.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaEstatusCancelacionAsincrona", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RespuestaEstatusCancelacionAsincrona
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    ''' <summary>
    ''' Holds any elements the service sends that this contract does not declare, so they
    ''' survive a round trip through DataContractSerializer instead of being dropped. It is
    ''' marked NonSerialized because binary serialization cannot carry an ExtensionDataObject,
    ''' so those unknown members are lost when the object goes through a formatter.
    ''' </summary>
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' OptionalField lets binary deserialization accept an older stream that lacks this field,
    ''' leaving it at its default instead of throwing. It has no effect on the SOAP wire format,
    ''' which the DataMember attributes control.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EstatusField As String
    
    ''' <summary>
    ''' The class does not tie this text to Estatus. A reply can carry both, or either one, and
    ''' nothing here makes one depend on the other.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MensajeErrorField As String
    
    ''' <summary>
    ''' Backing value for OperacionExitosa. An instance filled by binary deserialization gets this
    ''' field written directly, with no event raised.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OperacionExitosaField As Boolean
    
    ''' <summary>
    ''' Stored apart from the referencia argument of the query that produced this reply. The class
    ''' never compares the two, so a caller that needs them to agree must check this itself.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ReferenciaField As String
    
    ''' <summary>
    ''' Carries the same element name as XMLAcuse in RespuestaCancelacion, but it is a separate
    ''' field on a separate type. No conversion between the two classes exists here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private XMLAcuseField As String
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            ' Setting ExtensionData raises no PropertyChanged, because it carries unknown wire
            ' data rather than a bindable value.
            Return Me.extensionDataField
        End Get
        Set
            ' Assigning Nothing discards any unknown members captured from the last reply, so they
            ' are no longer written out when the object is serialized again.
            Me.extensionDataField = value
        End Set
    End Property
    
    ''' <summary>
    ''' With no Name or Order on DataMember, the element name is the property name and members
    ''' are expected in alphabetical order. Renaming a property changes both, and a member that
    ''' no longer matches what the service sends is left at its default.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Estatus() As String
        Get
            ' Returns the raw status string. The class defines no set of allowed values, so
            ' comparing against specific status text is left to callers.
            Return Me.EstatusField
        End Get
        Set
            ' This compares string references, not contents. Assigning a different instance
            ' with equal text still replaces the field and raises PropertyChanged. Assigning
            ' the same instance, or Nothing over Nothing, does neither. Use String.Equals in
            ' callers if a real text change matters.
            If (Object.ReferenceEquals(Me.EstatusField, value) = false) Then
                Me.EstatusField = value
                ' The field is already updated when this runs, so handlers that read Estatus see
                ' the new text.
                Me.RaisePropertyChanged("Estatus")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MensajeError() As String
        Get
            Return Me.MensajeErrorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MensajeErrorField, value) = false) Then
                Me.MensajeErrorField = value
                Me.RaisePropertyChanged("MensajeError")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Boolean is not nullable, so a response that omits this element still reads as False.
    ''' False therefore does not by itself tell a reported failure apart from a missing value.
    ''' Check MensajeError as well.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OperacionExitosa() As Boolean
        Get
            Return Me.OperacionExitosaField
        End Get
        Set
            ' Value comparison: the event fires only when the stored Boolean actually changes.
            If (Me.OperacionExitosaField.Equals(value) = false) Then
                Me.OperacionExitosaField = value
                Me.RaisePropertyChanged("OperacionExitosa")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Referencia() As String
        Get
            Return Me.ReferenciaField
        End Get
        Set
            If (Object.ReferenceEquals(Me.ReferenciaField, value) = false) Then
                Me.ReferenciaField = value
                Me.RaisePropertyChanged("Referencia")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property XMLAcuse() As String
        Get
            Return Me.XMLAcuseField
        End Get
        Set
            If (Object.ReferenceEquals(Me.XMLAcuseField, value) = false) Then
                Me.XMLAcuseField = value
                Me.RaisePropertyChanged("XMLAcuse")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' The class is Serializable, so binary serialization also walks the delegate list behind
    ''' this event. Every subscriber attached at that moment must itself be serializable, or
    ''' serialization fails.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    ''' <summary>
    ''' Raised synchronously on the thread that runs the setter. RaiseEvent does nothing when
    ''' there are no subscribers. The name passed must match the property name exactly, or
    ''' bindings listening for that property will not refresh.
    ''' </summary>
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        ' PropertyChangedEventArgs carries only the property name. Handlers read the new value
        ' back through that property, and on this object it can have changed again by the time
        ' they read it.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' RespuestaCreditos is the reply type of ConsultarCreditos, which takes only a user name and
''' password. It wraps an array of DetallesPaqueteCreditos, and each element raises its own
''' PropertyChanged. This class raises Paquetes only when the whole array reference changes, never
''' when a single element changes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaCreditos", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RespuestaCreditos
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MensajeErrorField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OperacionExitosaField As Boolean
    
    ''' <summary>
    ''' Nothing when the service omits the element or sends it as nil, and an empty array when
    ''' it sends no items. Callers must check for Nothing before iterating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PaquetesField() As DetallesPaqueteCreditos
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MensajeError() As String
        Get
            Return Me.MensajeErrorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MensajeErrorField, value) = false) Then
                Me.MensajeErrorField = value
                Me.RaisePropertyChanged("MensajeError")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OperacionExitosa() As Boolean
        Get
            Return Me.OperacionExitosaField
        End Get
        Set
            If (Me.OperacionExitosaField.Equals(value) = false) Then
                Me.OperacionExitosaField = value
                Me.RaisePropertyChanged("OperacionExitosa")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Paquetes() As DetallesPaqueteCreditos()
        Get
            ' Returns the stored array itself, not a copy. A caller that writes into one of its
            ' slots changes this object's contents without raising any event.
            Return Me.PaquetesField
        End Get
        Set
            ' Only a different array reference passes this test. For example, replacing element 0
            ' of the current array raises nothing, while assigning a new array with identical
            ' contents raises the event.
            If (Object.ReferenceEquals(Me.PaquetesField, value) = false) Then
                Me.PaquetesField = value
                Me.RaisePropertyChanged("Paquetes")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' DetallesPaqueteCreditos holds one credit package read from a ConsultarCreditos reply. Its
''' counters, flags and dates are stored independently of each other. Each setter raises
''' PropertyChanged only on a real change, using value equality for Integer, Boolean and nullable
''' Date members, and reference equality for Paquete.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="DetallesPaqueteCreditos", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class DetallesPaqueteCreditos
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' EnUso is stored apart from Vigente. The class enforces no relation between the two, so any
    ''' combination can appear.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EnUsoField As Boolean
    
    ''' <summary>
    ''' Nullable, so an absent or nil date reads as Nothing rather than Date.MinValue. Test
    ''' HasValue before reading Value, which throws when empty.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FechaActivacionField As System.Nullable(Of Date)
    
    ''' <summary>
    ''' Nullable like FechaActivacion. The class does not check that it falls after FechaActivacion,
    ''' or that either date is present when the other is.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FechaVencimientoField As System.Nullable(Of Date)
    
    ''' <summary>
    ''' Package text as sent. Nothing enforces uniqueness of this value across the items of one
    ''' Paquetes array.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private PaqueteField As String
    
    ''' <summary>
    ''' The three counters are stored separately, and no relation among them is enforced. For
    ''' example, a reply with Timbres 100 and TimbresUsados 30 may carry any TimbresRestantes; 70 is
    ''' never computed or checked here.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TimbresField As Integer
    
    ''' <summary>
    ''' An Integer, so a missing element reads as 0. That looks the same as a package with nothing
    ''' left.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TimbresRestantesField As Integer
    
    ''' <summary>
    ''' Also defaults to 0 when absent. Nothing stops it from exceeding Timbres, and nothing stops
    ''' it from going negative.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TimbresUsadosField As Integer
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private VigenteField As Boolean
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property EnUso() As Boolean
        Get
            Return Me.EnUsoField
        End Get
        Set
            If (Me.EnUsoField.Equals(value) = false) Then
                Me.EnUsoField = value
                Me.RaisePropertyChanged("EnUso")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FechaActivacion() As System.Nullable(Of Date)
        Get
            Return Me.FechaActivacionField
        End Get
        Set
            ' Nullable Equals treats two Nothings as equal and Nothing versus a date as
            ' different. It compares two dates by value, so only a change in presence or in
            ' value raises the event.
            If (Me.FechaActivacionField.Equals(value) = false) Then
                Me.FechaActivacionField = value
                Me.RaisePropertyChanged("FechaActivacion")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FechaVencimiento() As System.Nullable(Of Date)
        Get
            Return Me.FechaVencimientoField
        End Get
        Set
            ' The comparison covers both presence and value, as it does for FechaActivacion. Two
            ' dates with equal ticks count as the same, so the assignment is skipped.
            If (Me.FechaVencimientoField.Equals(value) = false) Then
                Me.FechaVencimientoField = value
                Me.RaisePropertyChanged("FechaVencimiento")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Paquete() As String
        Get
            Return Me.PaqueteField
        End Get
        Set
            If (Object.ReferenceEquals(Me.PaqueteField, value) = false) Then
                Me.PaqueteField = value
                Me.RaisePropertyChanged("Paquete")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Timbres() As Integer
        Get
            Return Me.TimbresField
        End Get
        Set
            ' Integer value equality. Setting 100 over 100 raises nothing, while changing 100 to
            ' 99 stores it and raises one event.
            If (Me.TimbresField.Equals(value) = false) Then
                Me.TimbresField = value
                Me.RaisePropertyChanged("Timbres")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TimbresRestantes() As Integer
        Get
            Return Me.TimbresRestantesField
        End Get
        Set
            If (Me.TimbresRestantesField.Equals(value) = false) Then
                Me.TimbresRestantesField = value
                Me.RaisePropertyChanged("TimbresRestantes")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TimbresUsados() As Integer
        Get
            Return Me.TimbresUsadosField
        End Get
        Set
            If (Me.TimbresUsadosField.Equals(value) = false) Then
                Me.TimbresUsadosField = value
                Me.RaisePropertyChanged("TimbresUsados")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Vigente() As Boolean
        Get
            Return Me.VigenteField
        End Get
        Set
            If (Me.VigenteField.Equals(value) = false) Then
                Me.VigenteField = value
                Me.RaisePropertyChanged("Vigente")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' RespuestaReporte is the reply type of ConsultarComprobantes, which takes a date range and
''' filaInicial. It carries one batch of rows in ListaComprobantes together with
''' TotalComprobantesPeriodo, and each row has its own NoFila. Nothing here tracks position, so
''' requesting more rows with a different filaInicial is up to callers.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaReporte", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RespuestaReporte
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Nothing and an empty array are distinct outcomes. Callers must check for Nothing before
    ''' iterating.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private ListaComprobantesField() As RegistroTimbre
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MensajeErrorField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private OperacionExitosaField As Boolean
    
    ''' <summary>
    ''' Sent by the service as its own element. Nothing here ties it to the length of
    ''' ListaComprobantes, so the two need not agree.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private TotalComprobantesPeriodoField As Integer
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property ListaComprobantes() As RegistroTimbre()
        Get
            ' Returns the stored array. Callers that sort it or write into it change this reply in
            ' place, and no event is raised.
            Return Me.ListaComprobantesField
        End Get
        Set
            ' A reference test. Assigning the same array again raises nothing, even if its
            ' elements were changed in the meantime.
            If (Object.ReferenceEquals(Me.ListaComprobantesField, value) = false) Then
                Me.ListaComprobantesField = value
                Me.RaisePropertyChanged("ListaComprobantes")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MensajeError() As String
        Get
            Return Me.MensajeErrorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MensajeErrorField, value) = false) Then
                Me.MensajeErrorField = value
                Me.RaisePropertyChanged("MensajeError")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property OperacionExitosa() As Boolean
        Get
            Return Me.OperacionExitosaField
        End Get
        Set
            If (Me.OperacionExitosaField.Equals(value) = false) Then
                Me.OperacionExitosaField = value
                Me.RaisePropertyChanged("OperacionExitosa")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property TotalComprobantesPeriodo() As Integer
        Get
            Return Me.TotalComprobantesPeriodoField
        End Get
        Set
            ' The property is an Integer, so an omitted total reads as 0, which this field alone
            ' cannot tell apart from a reported count of zero. Value equality means that setting 0
            ' over 0 raises no event.
            If (Me.TotalComprobantesPeriodoField.Equals(value) = false) Then
                Me.TotalComprobantesPeriodoField = value
                Me.RaisePropertyChanged("TotalComprobantesPeriodo")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' RegistroTimbre is one row of a ConsultarComprobantes reply. Its members are plain values taken
''' from the reply. The class validates none of them and raises PropertyChanged from each setter
''' when the stored value changes.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RegistroTimbre", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RegistroTimbre
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Estado is free text. The class defines no list of valid states.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private EstadoField As String
    
    ''' <summary>
    ''' Not nullable, so an omitted element leaves Date.MinValue, which callers cannot tell
    ''' apart from a real value of that instant.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private FechaTimbradoField As Date
    
    ''' <summary>
    ''' NoFila is an Integer that defaults to 0. Nothing here checks it against filaInicial or
    ''' against the array index where the row sits.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private NoFilaField As Integer
    
    ''' <summary>
    ''' Stored as received, with no format check and no case normalisation. The same holds for
    ''' RFCReceptor.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RFCEmisorField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RFCReceptorField As String
    
    ''' <summary>
    ''' UUID is a String, not a System.Guid. Two values that differ only in letter case or in braces
    ''' are different strings under ordinal comparison.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UUIDField As String
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Estado() As String
        Get
            Return Me.EstadoField
        End Get
        Set
            If (Object.ReferenceEquals(Me.EstadoField, value) = false) Then
                Me.EstadoField = value
                Me.RaisePropertyChanged("Estado")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property FechaTimbrado() As Date
        Get
            Return Me.FechaTimbradoField
        End Get
        Set
            ' Date.Equals compares ticks only and ignores Kind. A value differing only in
            ' Kind, such as the same ticks as Utc instead of Local, is treated as unchanged
            ' and is not stored, so the old Kind stays.
            If (Me.FechaTimbradoField.Equals(value) = false) Then
                Me.FechaTimbradoField = value
                Me.RaisePropertyChanged("FechaTimbrado")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property NoFila() As Integer
        Get
            Return Me.NoFilaField
        End Get
        Set
            ' Integer value equality, so only a different row number stores the value and raises
            ' the event.
            If (Me.NoFilaField.Equals(value) = false) Then
                Me.NoFilaField = value
                Me.RaisePropertyChanged("NoFila")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RFCEmisor() As String
        Get
            Return Me.RFCEmisorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RFCEmisorField, value) = false) Then
                Me.RFCEmisorField = value
                Me.RaisePropertyChanged("RFCEmisor")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RFCReceptor() As String
        Get
            Return Me.RFCReceptorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RFCReceptorField, value) = false) Then
                Me.RFCReceptorField = value
                Me.RaisePropertyChanged("RFCReceptor")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UUID() As String
        Get
            Return Me.UUIDField
        End Get
        Set
            If (Object.ReferenceEquals(Me.UUIDField, value) = false) Then
                Me.UUIDField = value
                Me.RaisePropertyChanged("UUID")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' RespuestaValidacionRFCNomina is the reply type of ValidarRFCNomina. Unlike the other six reply
''' types it has no OperacionExitosa member, so a caller can judge the outcome only from
''' MensajeError and the four Boolean flags. RFC is stored as its own string and is not compared
''' with the rfc argument that was sent.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.Runtime.Serialization.DataContractAttribute(Name:="RespuestaValidacionRFCNomina", [Namespace]:="http://schemas.datacontract.org/2004/07/TES.TFD.Negocios"),  _
 System.SerializableAttribute()>  _
Public Class RespuestaValidacionRFCNomina
    Inherits Object
    Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    
    <System.NonSerializedAttribute()>  _
    Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
    
    ''' <summary>
    ''' Each flag in this response defaults to False when the element is absent, so False alone
    ''' does not prove the service evaluated that condition.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private CanceladoField As Boolean
    
    ''' <summary>
    ''' With no OperacionExitosa member in this reply, this text is the only explicit error signal
    ''' it carries.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private MensajeErrorField As String
    
    ''' <summary>
    ''' The RFC as the reply carries it. It is not checked against the rfc argument of the call.
    ''' </summary>
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RFCField As String
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private RFCLocalizadoField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private SubcontratacionField As Boolean
    
    <System.Runtime.Serialization.OptionalFieldAttribute()>  _
    Private UnidadSNCFField As Boolean
    
    <Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
        Get
            Return Me.extensionDataField
        End Get
        Set
            Me.extensionDataField = value
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Cancelado() As Boolean
        Get
            Return Me.CanceladoField
        End Get
        Set
            ' Value equality on a Boolean. Repeating the current value raises nothing, and only a
            ' flip raises the event.
            If (Me.CanceladoField.Equals(value) = false) Then
                Me.CanceladoField = value
                Me.RaisePropertyChanged("Cancelado")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property MensajeError() As String
        Get
            Return Me.MensajeErrorField
        End Get
        Set
            If (Object.ReferenceEquals(Me.MensajeErrorField, value) = false) Then
                Me.MensajeErrorField = value
                Me.RaisePropertyChanged("MensajeError")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RFC() As String
        Get
            Return Me.RFCField
        End Get
        Set
            If (Object.ReferenceEquals(Me.RFCField, value) = false) Then
                Me.RFCField = value
                Me.RaisePropertyChanged("RFC")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property RFCLocalizado() As Boolean
        Get
            Return Me.RFCLocalizadoField
        End Get
        Set
            If (Me.RFCLocalizadoField.Equals(value) = false) Then
                Me.RFCLocalizadoField = value
                Me.RaisePropertyChanged("RFCLocalizado")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property Subcontratacion() As Boolean
        Get
            Return Me.SubcontratacionField
        End Get
        Set
            If (Me.SubcontratacionField.Equals(value) = false) Then
                Me.SubcontratacionField = value
                Me.RaisePropertyChanged("Subcontratacion")
            End If
        End Set
    End Property
    
    <System.Runtime.Serialization.DataMemberAttribute()>  _
    Public Property UnidadSNCF() As Boolean
        Get
            Return Me.UnidadSNCFField
        End Get
        Set
            If (Me.UnidadSNCFField.Equals(value) = false) Then
                Me.UnidadSNCFField = value
                Me.RaisePropertyChanged("UnidadSNCF")
            End If
        End Set
    End Property
    
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    
    Protected Sub RaisePropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
    End Sub
End Class

''' <summary>
''' IWSTFD is the service contract that WSTFDClient implements by forwarding each call.
''' ConfigurationName must match the contract attribute of a client endpoint in configuration, or
''' the constructors of WSTFDClient that read configuration find no endpoint. Each OperationContract
''' fixes the SOAP Action and ReplyAction. Parameter names become the element names of the request,
''' so renaming a parameter changes the message on the wire. The return types are fully qualified to
''' ValidadorNominaFD.TimbradoFD, so the reply classes must resolve under that name.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(ConfigurationName:="TimbradoFD.IWSTFD")>  _
Public Interface IWSTFD
    
    ''' <summary>
    ''' cadenaXML is sent as an ordinary string, so its markup is escaped as text inside the SOAP
    ''' body rather than embedded as XML elements.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/TimbrarCFDI", ReplyAction:="http://tempuri.org/IWSTFD/TimbrarCFDIResponse")>  _
    Function TimbrarCFDI(ByVal usuario As String, ByVal password As String, ByVal cadenaXML As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    ''' <summary>
    ''' listaCFDI is a String array. Passing Nothing sends a nil element, while an empty array sends
    ''' an element with no items, so the two differ on the wire.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/CancelarCFDI", ReplyAction:="http://tempuri.org/IWSTFD/CancelarCFDIResponse")>  _
    Function CancelarCFDI(ByVal usuario As String, ByVal password As String, ByVal rFCEmisor As String, ByVal listaCFDI() As String, ByVal clavePrivada_Base64 As String, ByVal passwordClavePrivada As String) As ValidadorNominaFD.TimbradoFD.RespuestaCancelacion
    
    ''' <summary>
    ''' Has the same six parameters as CancelarCFDI, but a different Action and reply type. The two
    ''' requests are told apart only by their Action.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/CancelacionAsincrona", ReplyAction:="http://tempuri.org/IWSTFD/CancelacionAsincronaResponse")>  _
    Function CancelacionAsincrona(ByVal usuario As String, ByVal password As String, ByVal rFCEmisor As String, ByVal listaCFDI() As String, ByVal clavePrivada_Base64 As String, ByVal passwordClavePrivada As String) As ValidadorNominaFD.TimbradoFD.RespuestaCancelacionAsincrona
    
    ''' <summary>
    ''' Besides the credentials, referencia is the only data this query sends.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/EstatusCancelacionAsincrona", ReplyAction:="http://tempuri.org/IWSTFD/EstatusCancelacionAsincronaResponse")>  _
    Function EstatusCancelacionAsincrona(ByVal usuario As String, ByVal password As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaEstatusCancelacionAsincrona
    
    ''' <summary>
    ''' The signature is identical to TimbrarCFDI, and only the Action differs. Calling the wrong
    ''' method sends the same content to a different operation, and the compiler cannot catch the
    ''' mistake.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/TimbrarCFDTestSectorPrimario", ReplyAction:="http://tempuri.org/IWSTFD/TimbrarCFDTestSectorPrimarioResponse")>  _
    Function TimbrarCFDTestSectorPrimario(ByVal usuario As String, ByVal password As String, ByVal cadenaXML As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    ''' <summary>
    ''' uUID and LogoBase64 are the wire element names exactly as written, casing included. Renaming
    ''' either one in this interface changes the request the service receives.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ObtenerPDF", ReplyAction:="http://tempuri.org/IWSTFD/ObtenerPDFResponse")>  _
    Function ObtenerPDF(ByVal usuario As String, ByVal password As String, ByVal uUID As String, ByVal LogoBase64 As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    ''' <summary>
    ''' Same parameters and reply type as ObtenerAcuseCancelacion, so only the Action separates the
    ''' two requests.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ObtenerAcuseEnvio", ReplyAction:="http://tempuri.org/IWSTFD/ObtenerAcuseEnvioResponse")>  _
    Function ObtenerAcuseEnvio(ByVal usuario As String, ByVal password As String, ByVal uUID As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ObtenerAcuseCancelacion", ReplyAction:="http://tempuri.org/IWSTFD/ObtenerAcuseCancelacionResponse")>  _
    Function ObtenerAcuseCancelacion(ByVal usuario As String, ByVal password As String, ByVal uUID As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    ''' <summary>
    ''' Uses passwordActual and passwordNuevo in place of password, so its credentials travel under
    ''' different element names from every other operation.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/CambiarPassword", ReplyAction:="http://tempuri.org/IWSTFD/CambiarPasswordResponse")>  _
    Function CambiarPassword(ByVal usuario As String, ByVal passwordActual As String, ByVal passwordNuevo As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ConsultarComplementoTimbre", ReplyAction:="http://tempuri.org/IWSTFD/ConsultarComplementoTimbreResponse")>  _
    Function ConsultarComplementoTimbre(ByVal usuario As String, ByVal password As String, ByVal uUID As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ConsultarTimbrePorReferencia", ReplyAction:="http://tempuri.org/IWSTFD/ConsultarTimbrePorReferenciaResponse")>  _
    Function ConsultarTimbrePorReferencia(ByVal usuario As String, ByVal password As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD
    
    ''' <summary>
    ''' The only inputs are the credentials, and the reply type is RespuestaCreditos rather than
    ''' RespuestaTFD.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ConsultarCreditos", ReplyAction:="http://tempuri.org/IWSTFD/ConsultarCreditosResponse")>  _
    Function ConsultarCreditos(ByVal usuario As String, ByVal password As String) As ValidadorNominaFD.TimbradoFD.RespuestaCreditos
    
    ''' <summary>
    ''' fechaInicial and fechaFinal travel as dateTime values and filaInicial as an integer. No
    ''' check here ensures that the start comes before the end or that filaInicial is positive.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ConsultarComprobantes", ReplyAction:="http://tempuri.org/IWSTFD/ConsultarComprobantesResponse")>  _
    Function ConsultarComprobantes(ByVal usuario As String, ByVal password As String, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As ValidadorNominaFD.TimbradoFD.RespuestaReporte
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ObtenerPaquetesClientes", ReplyAction:="http://tempuri.org/IWSTFD/ObtenerPaquetesClientesResponse")>  _
    Function ObtenerPaquetesClientes(ByVal LClientes() As String) As Object()
    
    ''' <summary>
    ''' The parameter is named rfc in lower case, and that name is also the element name in the
    ''' request.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IWSTFD/ValidarRFCNomina", ReplyAction:="http://tempuri.org/IWSTFD/ValidarRFCNominaResponse")>  _
    Function ValidarRFCNomina(ByVal usuario As String, ByVal password As String, ByVal rfc As String) As ValidadorNominaFD.TimbradoFD.RespuestaValidacionRFCNomina
End Interface

''' <summary>
''' Each call below blocks the calling thread until the reply arrives. A SOAP fault surfaces as
''' a FaultException and transport errors as a CommunicationException or TimeoutException. After
''' such an error the channel may be Faulted, and a faulted client cannot make further calls.
''' Use Abort on it rather than Close, which throws in that state, and create a new client.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute()>  _
Public Class WSTFDClient
    Inherits System.ServiceModel.ClientBase(Of ValidadorNominaFD.TimbradoFD.IWSTFD)
    Implements ValidadorNominaFD.TimbradoFD.IWSTFD
    
    ''' <summary>
    ''' Reads the endpoint for IWSTFD from the application configuration. This throws if the
    ''' configuration has no such endpoint, or more than one, since it cannot choose.
    ''' </summary>
    Public Sub New()
        ' Construction alone sends no message. Disposing the client, as a Using block does, goes
        ' through Close, so the Faulted-state rule above also applies when a Using block ends.
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The name must match a client endpoint name in configuration, or construction throws.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub
    
    ''' <summary>
    ''' The given address replaces the one in the named configuration entry, while binding and
    ''' behaviors still come from configuration.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Works like the string overload, but an EndpointAddress can also carry an identity and
    ''' address headers along with the URI.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' Builds the client without reading configuration, so any security, timeouts or message
    ''' size limits must be set on the binding passed in.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub
    
    ''' <summary>
    ''' The user name and password travel as ordinary parameters inside every message body, so
    ''' what protects them in transit is whatever security the binding applies.
    ''' </summary>
    Public Function TimbrarCFDI(ByVal usuario As String, ByVal password As String, ByVal cadenaXML As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.TimbrarCFDI
        ' Channel is created on first use and opens the client, so the first call may also
        ' raise errors from building the channel.
        Return MyBase.Channel.TimbrarCFDI(usuario, password, cadenaXML, referencia)
    End Function
    
    ''' <summary>
    ''' The private key and its password are sent in the request like any other parameter, with
    ''' the key already Base64 text. Every string in listaCFDI goes in one request and one
    ''' reply.
    ''' </summary>
    Public Function CancelarCFDI(ByVal usuario As String, ByVal password As String, ByVal rFCEmisor As String, ByVal listaCFDI() As String, ByVal clavePrivada_Base64 As String, ByVal passwordClavePrivada As String) As ValidadorNominaFD.TimbradoFD.RespuestaCancelacion Implements ValidadorNominaFD.TimbradoFD.IWSTFD.CancelarCFDI
        Return MyBase.Channel.CancelarCFDI(usuario, password, rFCEmisor, listaCFDI, clavePrivada_Base64, passwordClavePrivada)
    End Function
    
    ''' <summary>
    ''' Returns RespuestaCancelacionAsincrona, not RespuestaCancelacion, so the result of this
    ''' call is read through a different type than CancelarCFDI's.
    ''' </summary>
    Public Function CancelacionAsincrona(ByVal usuario As String, ByVal password As String, ByVal rFCEmisor As String, ByVal listaCFDI() As String, ByVal clavePrivada_Base64 As String, ByVal passwordClavePrivada As String) As ValidadorNominaFD.TimbradoFD.RespuestaCancelacionAsincrona Implements ValidadorNominaFD.TimbradoFD.IWSTFD.CancelacionAsincrona
        Return MyBase.Channel.CancelacionAsincrona(usuario, password, rFCEmisor, listaCFDI, clavePrivada_Base64, passwordClavePrivada)
    End Function
    
    Public Function EstatusCancelacionAsincrona(ByVal usuario As String, ByVal password As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaEstatusCancelacionAsincrona Implements ValidadorNominaFD.TimbradoFD.IWSTFD.EstatusCancelacionAsincrona
        ' Forwards referencia unchanged. The client keeps no record of references from earlier
        ' CancelacionAsincrona calls, so the caller must supply one each time.
        Return MyBase.Channel.EstatusCancelacionAsincrona(usuario, password, referencia)
    End Function
    
    Public Function TimbrarCFDTestSectorPrimario(ByVal usuario As String, ByVal password As String, ByVal cadenaXML As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.TimbrarCFDTestSectorPrimario
        ' Forwards to the separate operation under its own Action. The client adds nothing else to
        ' the request that sets it apart.
        Return MyBase.Channel.TimbrarCFDTestSectorPrimario(usuario, password, cadenaXML, referencia)
    End Function
    
    Public Function ObtenerPDF(ByVal usuario As String, ByVal password As String, ByVal uUID As String, ByVal LogoBase64 As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ObtenerPDF
        ' LogoBase64 is passed through as text. The client neither encodes it nor checks that it
        ' is valid Base64.
        Return MyBase.Channel.ObtenerPDF(usuario, password, uUID, LogoBase64)
    End Function
    
    Public Function ObtenerAcuseEnvio(ByVal usuario As String, ByVal password As String, ByVal uUID As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ObtenerAcuseEnvio
        ' The reply type here is the same as for ObtenerAcuseCancelacion. Only the method that was
        ' called tells the caller which acknowledgement the reply holds.
        Return MyBase.Channel.ObtenerAcuseEnvio(usuario, password, uUID)
    End Function
    
    Public Function ObtenerAcuseCancelacion(ByVal usuario As String, ByVal password As String, ByVal uUID As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ObtenerAcuseCancelacion
        Return MyBase.Channel.ObtenerAcuseCancelacion(usuario, password, uUID)
    End Function
    
    Public Function CambiarPassword(ByVal usuario As String, ByVal passwordActual As String, ByVal passwordNuevo As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.CambiarPassword
        ' Both passwords go in one message. The client stores no credentials, so every later call
        ' takes its password from the caller as an argument.
        Return MyBase.Channel.CambiarPassword(usuario, passwordActual, passwordNuevo)
    End Function
    
    Public Function ConsultarComplementoTimbre(ByVal usuario As String, ByVal password As String, ByVal uUID As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ConsultarComplementoTimbre
        Return MyBase.Channel.ConsultarComplementoTimbre(usuario, password, uUID)
    End Function
    
    Public Function ConsultarTimbrePorReferencia(ByVal usuario As String, ByVal password As String, ByVal referencia As String) As ValidadorNominaFD.TimbradoFD.RespuestaTFD Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ConsultarTimbrePorReferencia
        ' Passes referencia, like the one given to TimbrarCFDI. The client links the two only
        ' through that parameter name.
        Return MyBase.Channel.ConsultarTimbrePorReferencia(usuario, password, referencia)
    End Function
    
    Public Function ConsultarCreditos(ByVal usuario As String, ByVal password As String) As ValidadorNominaFD.TimbradoFD.RespuestaCreditos Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ConsultarCreditos
        ' The reply's Paquetes array may be Nothing, so callers should test it before looping over
        ' it.
        Return MyBase.Channel.ConsultarCreditos(usuario, password)
    End Function
    
    ''' <summary>
    ''' DataContractSerializer writes each Date according to its Kind: Utc with a Z suffix,
    ''' Local with the machine's offset, and Unspecified with no zone. The same clock time can
    ''' therefore denote different instants to the service depending on how the caller built it.
    ''' </summary>
    Public Function ConsultarComprobantes(ByVal usuario As String, ByVal password As String, ByVal fechaInicial As Date, ByVal fechaFinal As Date, ByVal filaInicial As Integer) As ValidadorNominaFD.TimbradoFD.RespuestaReporte Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ConsultarComprobantes
        ' Forwards the dates and filaInicial exactly as given, with no range or order check on the
        ' client side.
        Return MyBase.Channel.ConsultarComprobantes(usuario, password, fechaInicial, fechaFinal, filaInicial)
    End Function
    
    ''' <summary>
    ''' Takes no user name or password, unlike every other operation here. The result is
    ''' Object(), so each element's runtime type depends on what the serializer recognises in
    ''' the reply, and callers must test types before casting.
    ''' </summary>
    Public Function ObtenerPaquetesClientes(ByVal LClientes() As String) As Object() Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ObtenerPaquetesClientes
        ' LClientes is forwarded as is. Nothing and an empty array serialize differently, as they
        ' do for listaCFDI.
        Return MyBase.Channel.ObtenerPaquetesClientes(LClientes)
    End Function
    
    Public Function ValidarRFCNomina(ByVal usuario As String, ByVal password As String, ByVal rfc As String) As ValidadorNominaFD.TimbradoFD.RespuestaValidacionRFCNomina Implements ValidadorNominaFD.TimbradoFD.IWSTFD.ValidarRFCNomina
        ' Forwards rfc unchanged. The reply has no OperacionExitosa, so callers read MensajeError
        ' and the flags instead.
        Return MyBase.Channel.ValidarRFCNomina(usuario, password, rfc)
    End Function
End Class
