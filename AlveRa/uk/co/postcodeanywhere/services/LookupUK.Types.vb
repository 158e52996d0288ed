' Enums and result envelopes of the LookupUK proxy that the other LookupUK files name; the
' result lists are not mapped, as no caller reads them.
Option Strict Off
Option Explicit On

Namespace uk.co.postcodeanywhere.services
    
    ''' <summary>
    ''' The XmlSerializer writes and reads an enLanguage value as the member's name, not its number,
    ''' so renaming a member changes the XML text. A reply whose text matches no member makes
    ''' deserialization throw. The PostcodeAnywhere2 namespace must match the service's, or the
    ''' element is not recognised.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Enum enLanguage
        
        ''' <summary>
        ''' Being first, this member has the value 0, so it is what an unassigned enLanguage field
        ''' or variable holds.
        ''' </summary>
        enLanguageEnglish
        
        enLanguageWelsh
        
    End Enum
    
    ''' <summary>
    ''' With a single member, enContentType can only ever send enContentStandardAddress, which is
    ''' also the value an unassigned variable holds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Enum enContentType
        
        enContentStandardAddress
        
    End Enum
    
    ''' <summary>
    ''' Members get 0 and 1 in declaration order, so an unassigned enUnitType is enUnitKm. Only the
    ''' names travel in the XML, so reordering changes the numbers code sees but not what is sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Enum enUnitType
        
        enUnitKm
        
        enUnitMiles
        
    End Enum
    
    ''' <summary>
    ''' The two members name the OSGB36 and WGS84 geodetic datums. An unassigned enDatum is
    ''' enDatumOSGB36 because it comes first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Enum enDatum
        
        enDatumOSGB36
        
        enDatumWGS84
        
    End Enum
    
    ''' <summary>
    ''' Only one value exists, so any value of this type carries enDistanceStraightLine.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Enum enDistance
        
        enDistanceStraightLine
        
    End Enum
    
    ''' <summary>
    ''' Values are 0, 1 and 2 in order, so an unassigned enChangeType reads as enChangeTypeAdded.
    ''' That value alone does not prove the service reported an addition.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Enum enChangeType
        
        enChangeTypeAdded
        
        enChangeTypeChanged
        
        enChangeTypeDeleted
        
    End Enum
    
    ''' <summary>
    ''' With one member, any enChangeReason text other than enChangeReasonUnknown in a reply has no
    ''' match and makes deserialization throw.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Enum enChangeReason
        
        enChangeReasonUnknown
        
    End Enum
    
    ''' <summary>
    ''' The XmlSerializer reads and writes the public read/write properties, not the private fields,
    ''' and takes the class name as the XML type name. Several other result classes have the same
    ''' three members, but each stays a separate type so it matches its own type name in the
    ''' namespace. SerializableAttribute lets runtime serialization work from the private fields
    ''' instead, so renaming a field changes that form.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class AddressResults
        
        ''' <summary>
        ''' Starts as False, so a reply that leaves out IsError reads as no error.
        ''' </summary>
        Private isErrorField As Boolean
        
        ''' <summary>
        ''' Starts at 0 and stays 0 when the reply carries no error number.
        ''' </summary>
        Private errorNumberField As Integer
        
        ''' <summary>
        ''' Starts as Nothing. The XmlSerializer leaves a Nothing string out of the XML it writes,
        ''' while the Boolean and Integer members are always written.
        ''' </summary>
        Private errorMessageField As String
        
        ''' <summary>
        ''' DebuggerStepThroughAttribute on the class makes the debugger step over these accessors
        ''' rather than into them.
        ''' </summary>
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When the reply has no error fields, this and ErrorMessage keep 0 and Nothing, so neither
        ''' one alone tells whether the call failed. IsError is the member that says so.
        ''' </summary>
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as AddressResults, but the XML type name comes from the class name,
    ''' AddressResults2, so the two cannot be merged without breaking the mapping.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class AddressResults2
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A failed batch request is reported only through the three error members here. No
    ''' per-postcode change rows are held, so no enChangeType or enChangeReason value reaches a
    ''' caller through this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class BatchPostcodeChangesResults
        
        ''' <summary>
        ''' Starts False like the other envelopes, so a reply missing the flag reads as success.
        ''' </summary>
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same three error members as the other envelopes. The XML type name CombinedResults ties it
    ''' to its own element type in the PostcodeAnywhere2 namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class CombinedResults
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries only the error trio, so a distance reply gives a caller no distance value through
    ''' this class, whichever enUnitType or enDistance value was sent.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class DistanceResults
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' As with the other envelopes, a reply with none of the error elements yields IsError False,
    ''' ErrorNumber 0 and ErrorMessage Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class GeocodeResults
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        ''' <summary>
        ''' The Set accessor is needed even though callers only read the flag, because the
        ''' XmlSerializer maps only properties that can be both read and written.
        ''' </summary>
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Same three members again. The separate class exists only so that the type name
    ''' InterimResults matches its own schema type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class InterimResults
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The 2 in the name is part of the XML type name the serializer matches, so it must stay as
    ''' written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class LocationResults2
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds only the error members. A nearest-match reply exposes nothing else through this type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class NearestResults
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        ''' <summary>
        ''' Starts False. A reply that sets this to True is the only case where the two members
        ''' below carry the service's error details.
        ''' </summary>
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Last of the envelopes, with the same layout and the same defaults of False, 0 and Nothing
    ''' when the reply leaves a member out.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="PostcodeAnywhere2")>  _
    Public Class StatisticsResults
        
        Private isErrorField As Boolean
        
        Private errorNumberField As Integer
        
        Private errorMessageField As String
        
        Public Property IsError() As Boolean
            Get
                Return Me.isErrorField
            End Get
            Set
                Me.isErrorField = value
            End Set
        End Property
        
        Public Property ErrorNumber() As Integer
            Get
                Return Me.errorNumberField
            End Get
            Set
                Me.errorNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The string is written back exactly as the reply held it. An empty element gives an empty
        ''' string, while a missing one leaves Nothing.
        ''' </summary>
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
End Namespace
