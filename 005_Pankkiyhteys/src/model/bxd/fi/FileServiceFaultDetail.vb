' Data contract for the detail carried inside a service fault: a category string and a code
' string. Any elements it does not recognise are kept in ExtensionData, so they survive a round
' trip.
Namespace model.bxd.fi
    
    ''' <summary>
    ''' Name and Namespace fix the XML element this class matches. The fault detail maps onto this
    ''' class only if both agree with the reply.
    ''' </summary>
    <System.Runtime.Serialization.DataContractAttribute(Name:="FileServiceFaultDetail", [Namespace]:="http://model.bxd.fi"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "3.0.0.0")>  _
    Public Class FileServiceFaultDetail
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject
        
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        Private categoryField As String
        
        Private codeField As String
        
        '''<summary>
        '''Gets or sets the structure containing the data that was not recognized as belonging to the data contract.
        '''</summary>
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' EmitDefaultValue False leaves the element out when category is Nothing, rather than
        ''' writing it empty or nil.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property category() As String
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same omission rule as category. A fault that has no code element deserializes with code
        ''' left as Nothing.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue:=false)>  _
        Public Property code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
    End Class
End Namespace
