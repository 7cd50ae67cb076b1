' Client side of a SOAP file service with five operations: upload, list, download and delete
' files, and get user info. Each operation is built in three layers. A payload class holds a
' header and an opaque byte array. A signed, unwrapped message contract carries that payload as
' the SOAP body. CorporateFileServicePortTypeClient exposes a public method that wraps the
' caller's payload, sends it through the channel and returns the unwrapped reply payload. The
' payload and header classes are shaped for XmlSerializer, so their element names, namespaces and
' Order values decide the XML on the wire and must agree with what the service expects.
Namespace Pankkiyhteys
    
    ''' <summary>
    ''' Reply envelope for uploadFile. IsWrapped False writes no extra wrapper element, so the
    ''' single body member becomes the direct child of the SOAP body. ProtectionLevel Sign requires
    ''' the binding to sign the body; the runtime rejects a binding that cannot sign rather than
    ''' sending the message unsigned.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class uploadFileResponse1
        
        ''' <summary>
        ''' This member is the whole response body. Its element name comes from the field name and
        ''' its namespace from this attribute, so renaming the field changes the XML the proxy looks
        ''' for.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public uploadFileout As Pankkiyhteys.UploadFileResponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the caller's reference as is, without copying it, so later changes to that object
        ''' show up in the body.
        ''' </summary>
        Public Sub New(ByVal uploadFileout As Pankkiyhteys.UploadFileResponse)
            MyBase.New
            Me.uploadFileout = uploadFileout
        End Sub
    End Class
    
    ''' <summary>
    ''' Request envelope for uploadFile, with the same unwrapped, signed layout as its reply. The
    ''' outgoing UploadFileRequest is its only body member.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class uploadFileRequest1
        
        ''' <summary>
        ''' The field name fixes the outgoing element name in this namespace; the service must
        ''' recognise exactly this element.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public uploadFilein As Pankkiyhteys.UploadFileRequest
        
        ''' <summary>
        ''' The client's uploadFile method uses this constructor and assigns the body afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal uploadFilein As Pankkiyhteys.UploadFileRequest)
            MyBase.New
            Me.uploadFilein = uploadFilein
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for downloadFileList. Whatever the service returns travels inside the
    ''' payload's ApplicationResponse bytes, and nothing in this class inspects it.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class downloadFileListResponse1
        
        ''' <summary>
        ''' Same naming rule as the other body members: the field name is the element name.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public downloadFileListout As Pankkiyhteys.DownloadFileListResponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal downloadFileListout As Pankkiyhteys.DownloadFileListResponse)
            MyBase.New
            Me.downloadFileListout = downloadFileListout
        End Sub
    End Class
    
    ''' <summary>
    ''' Request envelope for downloadFileList. It uses the same signing and unwrapped body rules as
    ''' the other envelopes, so all ten envelope classes behave alike on the wire.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class downloadFileListRequest1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public downloadFileListin As Pankkiyhteys.DownloadFileListRequest
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Stores the given reference directly, without copying it.
        ''' </summary>
        Public Sub New(ByVal downloadFileListin As Pankkiyhteys.DownloadFileListRequest)
            MyBase.New
            Me.downloadFileListin = downloadFileListin
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for downloadFile. Its body member holds the DownloadFileResponse payload.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class downloadFileResponse1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public downloadFileout As Pankkiyhteys.DownloadFileResponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal downloadFileout As Pankkiyhteys.DownloadFileResponse)
            MyBase.New
            Me.downloadFileout = downloadFileout
        End Sub
    End Class
    
    ''' <summary>
    ''' Request envelope for downloadFile. The client's downloadFile fills it and passes it to the
    ''' channel.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class downloadFileRequest1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public downloadFilein As Pankkiyhteys.DownloadFileRequest
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal downloadFilein As Pankkiyhteys.DownloadFileRequest)
            MyBase.New
            Me.downloadFilein = downloadFilein
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for deleteFile. The outcome is reported only through the payload's
    ''' ResponseHeader and ApplicationResponse.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class deleteFileResponse1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public deleteFileout As Pankkiyhteys.DeleteFileResponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal deleteFileout As Pankkiyhteys.DeleteFileResponse)
            MyBase.New
            Me.deleteFileout = deleteFileout
        End Sub
    End Class
    
    ''' <summary>
    ''' Request envelope for deleteFile. Its single body member is the DeleteFileRequest payload.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class deleteFileRequest1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public deleteFilein As Pankkiyhteys.DeleteFileRequest
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal deleteFilein As Pankkiyhteys.DeleteFileRequest)
            MyBase.New
            Me.deleteFilein = deleteFilein
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply envelope for getUserInfo. It follows the same unwrapped, signed pattern as the file
    ''' operations.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class getUserInfoResponse1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public getUserInfoout As Pankkiyhteys.GetUserInfoResponse
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getUserInfoout As Pankkiyhteys.GetUserInfoResponse)
            MyBase.New
            Me.getUserInfoout = getUserInfoout
        End Sub
    End Class
    
    ''' <summary>
    ''' Request envelope for getUserInfo. The body member name below is the element the service
    ''' receives.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=false, ProtectionLevel:=System.Net.Security.ProtectionLevel.Sign),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class getUserInfoRequest1
        
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://bxd.fi/CorporateFileService", Order:=0)>  _
        Public getUserInfoin As Pankkiyhteys.GetUserInfoRequest
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal getUserInfoin As Pankkiyhteys.GetUserInfoRequest)
            MyBase.New
            Me.getUserInfoin = getUserInfoin
        End Sub
    End Class
    
    ''' <summary>
    ''' Payload sent by uploadFile: a RequestHeader followed by the application content as bytes.
    ''' XmlType places this type in its own namespace, separate from the body-member namespace, so
    ''' the child elements are qualified with that model namespace.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class UploadFileRequest
        
        Private RequestHeaderField As RequestHeader
        
        ''' <summary>
        ''' Raw application content. No size check is made here, so how large a file can be is
        ''' limited only by the binding's message quotas.
        ''' </summary>
        Private ApplicationRequestField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property RequestHeader() As RequestHeader
            Get
                Return Me.RequestHeaderField
            End Get
            Set
                Me.RequestHeaderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' base64Binary makes the serializer write the bytes as Base64 text, which grows them by
        ''' about a third; for example, 3,000 bytes become 4,000 characters. If the array is
        ''' Nothing, the element is left out entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationRequest() As Byte()
            Get
                Return Me.ApplicationRequestField
            End Get
            Set
                Me.ApplicationRequestField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Header placed ahead of the content in every request payload in this file. All five request
    ''' types share this class, so a change here alters every request.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class RequestHeader
        
        Private SenderIdField As String
        
        Private RequestIdField As String
        
        ''' <summary>
        ''' Date is a value type, so this field is never Nothing; if it is never set it holds
        ''' Date.MinValue, 0001-01-01 00:00.
        ''' </summary>
        Private TimestampField As Date
        
        Private LanguageField As String
        
        Private UserAgentField As String
        
        Private ReceiverIdField As String
        
        ''' <summary>
        ''' Elements are written in the order of their Order values, not the order they are declared
        ''' in. Once any member of the class has an Order, XmlSerializer requires all of them to
        ''' have one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property SenderId() As String
            Get
                Return Me.SenderIdField
            End Get
            Set
                Me.SenderIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property RequestId() As String
            Get
                Return Me.RequestIdField
            End Get
            Set
                Me.RequestIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as xs:dateTime on every request because the value cannot be absent. The Kind
        ''' decides the text: a Utc value ends in Z, a Local value carries its offset, and an
        ''' Unspecified value carries neither.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
        Public Property Timestamp() As Date
            Get
                Return Me.TimestampField
            End Get
            Set
                Me.TimestampField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable True writes Nothing as an empty element marked xsi:nil instead of leaving it
        ''' out. SenderId, RequestId and ReceiverId differ: their elements are dropped when they are
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)> _
        Public Property Language() As String
            Get
                Return Me.LanguageField
            End Get
            Set
                Me.LanguageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same nil handling as Language: a Nothing user agent still produces an element, marked
        ''' nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)> _
        Public Property UserAgent() As String
            Get
                Return Me.UserAgentField
            End Get
            Set
                Me.UserAgentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Last element, placed after the two nullable ones. Moving it means changing the Order
        ''' values, not just its position in the source.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
        Public Property ReceiverId() As String
            Get
                Return Me.ReceiverIdField
            End Get
            Set
                Me.ReceiverIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply payload for getUserInfo. All five response payloads in this file share this shape: a
    ''' ResponseHeader followed by Base64 content.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class GetUserInfoResponse
        
        Private ResponseHeaderField As ResponseHeader
        
        ''' <summary>
        ''' Holds the decoded content bytes of the reply. It stays Nothing if the reply had no such
        ''' element.
        ''' </summary>
        Private ApplicationResponseField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property ResponseHeader() As ResponseHeader
            Get
                Return Me.ResponseHeaderField
            End Get
            Set
                Me.ResponseHeaderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The serializer decodes the Base64 text back into bytes before the caller sees them. The
        ''' bytes are passed on unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationResponse() As Byte()
            Get
                Return Me.ApplicationResponseField
            End Get
            Set
                Me.ApplicationResponseField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Counterpart of RequestHeader for replies. The identifiers and timestamp keep the same
    ''' positions, and ResponseCode and ResponseText sit in the slots that Language and UserAgent
    ''' fill on requests.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class ResponseHeader
        
        Private SenderIdField As String
        
        Private RequestIdField As String
        
        ''' <summary>
        ''' Filled during deserialization. If the reply omits the element, this stays Date.MinValue.
        ''' </summary>
        Private TimestampField As Date
        
        Private ResponseCodeField As String
        
        Private ResponseTextField As String
        
        Private ReceiverIdField As String
        
        ''' <summary>
        ''' The Order values 0 to 5 must match the element order the service sends; elements out of
        ''' sequence are not read into these properties.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property SenderId() As String
            Get
                Return Me.SenderIdField
            End Get
            Set
                Me.SenderIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
        Public Property RequestId() As String
            Get
                Return Me.RequestIdField
            End Get
            Set
                Me.RequestIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)> _
        Public Property Timestamp() As Date
            Get
                Return Me.TimestampField
            End Get
            Set
                Me.TimestampField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A nil element and a missing element both deserialize as Nothing, so the two cannot be
        ''' told apart. Check for Nothing before comparing codes.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)> _
        Public Property ResponseCode() As String
            Get
                Return Me.ResponseCodeField
            End Get
            Set
                Me.ResponseCodeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nullable in the same way as ResponseCode; a reply can carry a code with no text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=4)> _
        Public Property ResponseText() As String
            Get
                Return Me.ResponseTextField
            End Get
            Set
                Me.ResponseTextField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not nullable: if the reply lacks this element, the property stays Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)> _
        Public Property ReceiverId() As String
            Get
                Return Me.ReceiverIdField
            End Get
            Set
                Me.ReceiverIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request payload for getUserInfo. It has the same two-member layout as UploadFileRequest but
    ''' is a separate type, so each operation keeps its own payload type.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class GetUserInfoRequest
        
        Private RequestHeaderField As RequestHeader
        
        Private ApplicationRequestField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property RequestHeader() As RequestHeader
            Get
                Return Me.RequestHeaderField
            End Get
            Set
                Me.RequestHeaderField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Encoded as Base64 like the other request contents. An empty array produces an empty
        ''' element, while Nothing produces no element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationRequest() As Byte()
            Get
                Return Me.ApplicationRequestField
            End Get
            Set
                Me.ApplicationRequestField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply payload for deleteFile, with a ResponseHeader followed by Base64 content.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class DeleteFileResponse
        
        Private ResponseHeaderField As ResponseHeader
        
        Private ApplicationResponseField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property ResponseHeader() As ResponseHeader
            Get
                Return Me.ResponseHeaderField
            End Get
            Set
                Me.ResponseHeaderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationResponse() As Byte()
            Get
                Return Me.ApplicationResponseField
            End Get
            Set
                Me.ApplicationResponseField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request payload for deleteFile. The content bytes are sent opaque, with no check made here.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class DeleteFileRequest
        
        Private RequestHeaderField As RequestHeader
        
        Private ApplicationRequestField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property RequestHeader() As RequestHeader
            Get
                Return Me.RequestHeaderField
            End Get
            Set
                Me.RequestHeaderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationRequest() As Byte()
            Get
                Return Me.ApplicationRequestField
            End Get
            Set
                Me.ApplicationRequestField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply payload for downloadFile. The downloaded content reaches the caller through
    ''' ApplicationResponse.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class DownloadFileResponse
        
        Private ResponseHeaderField As ResponseHeader
        
        Private ApplicationResponseField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property ResponseHeader() As ResponseHeader
            Get
                Return Me.ResponseHeaderField
            End Get
            Set
                Me.ResponseHeaderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationResponse() As Byte()
            Get
                Return Me.ApplicationResponseField
            End Get
            Set
                Me.ApplicationResponseField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request payload for downloadFile, with a RequestHeader followed by Base64 content.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class DownloadFileRequest
        
        Private RequestHeaderField As RequestHeader
        
        Private ApplicationRequestField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property RequestHeader() As RequestHeader
            Get
                Return Me.RequestHeaderField
            End Get
            Set
                Me.RequestHeaderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationRequest() As Byte()
            Get
                Return Me.ApplicationRequestField
            End Get
            Set
                Me.ApplicationRequestField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply payload for downloadFileList. The content is left as raw bytes for the caller to
    ''' interpret.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class DownloadFileListResponse
        
        Private ResponseHeaderField As ResponseHeader
        
        Private ApplicationResponseField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property ResponseHeader() As ResponseHeader
            Get
                Return Me.ResponseHeaderField
            End Get
            Set
                Me.ResponseHeaderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationResponse() As Byte()
            Get
                Return Me.ApplicationResponseField
            End Get
            Set
                Me.ApplicationResponseField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Request payload for downloadFileList, with the same two ordered elements as every other
    ''' request payload.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class DownloadFileListRequest
        
        Private RequestHeaderField As RequestHeader
        
        Private ApplicationRequestField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property RequestHeader() As RequestHeader
            Get
                Return Me.RequestHeaderField
            End Get
            Set
                Me.RequestHeaderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationRequest() As Byte()
            Get
                Return Me.ApplicationRequestField
            End Get
            Set
                Me.ApplicationRequestField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Reply payload for uploadFile. It is returned to the caller by the client's uploadFile after
    ''' unwrapping.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://model.bxd.fi")>  _
    Public Class UploadFileResponse
        
        Private ResponseHeaderField As ResponseHeader
        
        Private ApplicationResponseField() As Byte
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
        Public Property ResponseHeader() As ResponseHeader
            Get
                Return Me.ResponseHeaderField
            End Get
            Set
                Me.ResponseHeaderField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", Order:=1)> _
        Public Property ApplicationResponse() As Byte()
            Get
                Return Me.ApplicationResponseField
            End Get
            Set
                Me.ApplicationResponseField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Typed client for the five operations. ClientBase owns the channel: it opens it on first use
    ''' and reuses it for later calls. Close or abort the client when done, and replace it after the
    ''' channel faults, because a faulted channel cannot send again.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")>  _
    Public Class CorporateFileServicePortTypeClient
        Inherits System.ServiceModel.ClientBase(Of Pankkiyhteys.CorporateFileServicePortType)
        Implements Pankkiyhteys.CorporateFileServicePortType
        
        ''' <summary>
        ''' Reads the one endpoint configured for this contract from the application configuration.
        ''' It throws if there is no such endpoint or more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Selects the endpoint configuration element whose name matches.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Takes the binding and behaviours from the named endpoint but sends to the given address
        ''' string instead of the configured one.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Like the string form, but takes an EndpointAddress, which can also carry identity or
        ''' address headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration at all. The binding passed in must be able to sign, because every
        ''' message contract here requires signing.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Private implementation of the contract method. It only passes the envelope to the
        ''' channel, which serializes it, sends it and blocks until the reply arrives.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Private Function Pankkiyhteys_CorporateFileServicePortType_uploadFile(ByVal request As Pankkiyhteys.uploadFileRequest1) As Pankkiyhteys.uploadFileResponse1 Implements Pankkiyhteys.CorporateFileServicePortType.uploadFile
            Return MyBase.Channel.uploadFile(request)
        End Function
        
        ''' <summary>
        ''' Public entry point: wraps the caller's payload in an envelope, calls the contract method
        ''' through the interface and returns the inner reply payload. SOAP faults and communication
        ''' errors from the channel reach the caller as exceptions.
        ''' </summary>
        Public Function uploadFile(ByVal uploadFilein As Pankkiyhteys.UploadFileRequest) As Pankkiyhteys.UploadFileResponse
            Dim inValue As Pankkiyhteys.uploadFileRequest1 = New Pankkiyhteys.uploadFileRequest1()
            inValue.uploadFilein = uploadFilein
            ' The cast is required: the contract method is implemented Privately, so calling
            ' through the interface is the only way to reach it from here.
            Dim retVal As Pankkiyhteys.uploadFileResponse1 = CType(Me,Pankkiyhteys.CorporateFileServicePortType).uploadFile(inValue)
            ' Unwraps the envelope, so callers work only with payload types and never see the
            ' message-contract classes.
            Return retVal.uploadFileout
        End Function
        
        ''' <summary>
        ''' Forwards the list request to the channel unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Private Function Pankkiyhteys_CorporateFileServicePortType_downloadFileList(ByVal request As Pankkiyhteys.downloadFileListRequest1) As Pankkiyhteys.downloadFileListResponse1 Implements Pankkiyhteys.CorporateFileServicePortType.downloadFileList
            Return MyBase.Channel.downloadFileList(request)
        End Function
        
        ''' <summary>
        ''' Follows the same wrap, call, unwrap sequence as uploadFile, for the list operation.
        ''' </summary>
        Public Function downloadFileList(ByVal downloadFileListin As Pankkiyhteys.DownloadFileListRequest) As Pankkiyhteys.DownloadFileListResponse
            Dim inValue As Pankkiyhteys.downloadFileListRequest1 = New Pankkiyhteys.downloadFileListRequest1()
            inValue.downloadFileListin = downloadFileListin
            ' Goes through the interface cast for the same reason as in uploadFile: the
            ' implementation is Private.
            Dim retVal As Pankkiyhteys.downloadFileListResponse1 = CType(Me,Pankkiyhteys.CorporateFileServicePortType).downloadFileList(inValue)
            Return retVal.downloadFileListout
        End Function
        
        ''' <summary>
        ''' Forwards the download request envelope to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Private Function Pankkiyhteys_CorporateFileServicePortType_downloadFile(ByVal request As Pankkiyhteys.downloadFileRequest1) As Pankkiyhteys.downloadFileResponse1 Implements Pankkiyhteys.CorporateFileServicePortType.downloadFile
            Return MyBase.Channel.downloadFile(request)
        End Function
        
        ''' <summary>
        ''' Wraps the download payload, sends it and returns the DownloadFileResponse from the reply
        ''' envelope.
        ''' </summary>
        Public Function downloadFile(ByVal downloadFilein As Pankkiyhteys.DownloadFileRequest) As Pankkiyhteys.DownloadFileResponse
            Dim inValue As Pankkiyhteys.downloadFileRequest1 = New Pankkiyhteys.downloadFileRequest1()
            inValue.downloadFilein = downloadFilein
            Dim retVal As Pankkiyhteys.downloadFileResponse1 = CType(Me,Pankkiyhteys.CorporateFileServicePortType).downloadFile(inValue)
            Return retVal.downloadFileout
        End Function
        
        ''' <summary>
        ''' Forwards the delete request envelope to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Private Function Pankkiyhteys_CorporateFileServicePortType_deleteFile(ByVal request As Pankkiyhteys.deleteFileRequest1) As Pankkiyhteys.deleteFileResponse1 Implements Pankkiyhteys.CorporateFileServicePortType.deleteFile
            Return MyBase.Channel.deleteFile(request)
        End Function
        
        ''' <summary>
        ''' Wraps the delete payload, sends it and returns the inner DeleteFileResponse.
        ''' </summary>
        Public Function deleteFile(ByVal deleteFilein As Pankkiyhteys.DeleteFileRequest) As Pankkiyhteys.DeleteFileResponse
            Dim inValue As Pankkiyhteys.deleteFileRequest1 = New Pankkiyhteys.deleteFileRequest1()
            inValue.deleteFilein = deleteFilein
            Dim retVal As Pankkiyhteys.deleteFileResponse1 = CType(Me,Pankkiyhteys.CorporateFileServicePortType).deleteFile(inValue)
            Return retVal.deleteFileout
        End Function
        
        ''' <summary>
        ''' Forwards the user-info request envelope to the channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Private Function Pankkiyhteys_CorporateFileServicePortType_getUserInfo(ByVal request As Pankkiyhteys.getUserInfoRequest1) As Pankkiyhteys.getUserInfoResponse1 Implements Pankkiyhteys.CorporateFileServicePortType.getUserInfo
            Return MyBase.Channel.getUserInfo(request)
        End Function
        
        ''' <summary>
        ''' Last of the five wrappers; it wraps, calls through the interface and unwraps in the same
        ''' way as the others.
        ''' </summary>
        Public Function getUserInfo(ByVal getUserInfoin As Pankkiyhteys.GetUserInfoRequest) As Pankkiyhteys.GetUserInfoResponse
            Dim inValue As Pankkiyhteys.getUserInfoRequest1 = New Pankkiyhteys.getUserInfoRequest1()
            inValue.getUserInfoin = getUserInfoin
            Dim retVal As Pankkiyhteys.getUserInfoResponse1 = CType(Me,Pankkiyhteys.CorporateFileServicePortType).getUserInfo(inValue)
            Return retVal.getUserInfoout
        End Function
    End Class
End Namespace
