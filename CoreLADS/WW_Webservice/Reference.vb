' Defines the data contracts and asynchronous result wrappers used when calling a web service.
' Request bundles a RequestType selector, an optional file name and byte payload, and one optional
' sub-object per kind of operation. Response returns a success flag, error text, bytes, a DataSet
' and nested identifiers. Token, which holds an Authority, and FileList come back as results of
' other calls. XmlSerializer turns each public property into an element in the namespace set by
' XmlTypeAttribute, so the property names, casing, order and types here fix the XML format. Each
' CompletedEventArgs class keeps the object array from an asynchronous call, and its Result
' property rethrows any failure or cancellation before casting element zero to that call's return
' type.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WW_Webservice
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class ListApplications
        
        ''' <summary>
        ''' This is a plain Integer, not an enum, so any value is written as a number with no check,
        ''' negatives included. A new instance sends 0, and a reply missing the element also leaves
        ''' 0, so an explicit 0 cannot be told apart from an absent one.
        ''' </summary>
        Private objectTypeField As Integer
        
        ''' <summary>
        ''' TimeLimit follows the same rules. No unit or bound is applied here, and whatever Integer
        ''' is set is serialized unchanged, or 0 if it was never assigned.
        ''' </summary>
        Private timeLimitField As Integer
        
        '''<remarks/>
        Public Property ObjectType() As Integer
            Get
                ' XmlSerializer names the element after this property, ObjectType, inside the
                ' service namespace. Renaming or recasing the property therefore changes the XML
                ' that is sent and read.
                Return Me.objectTypeField
            End Get
            Set
                ' The setter stores the value with no validation. The same bare field-and-property
                ' pattern repeats for every data class in this file, so any check or default must
                ' come from the code that fills these objects.
                Me.objectTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TimeLimit() As Integer
            Get
                Return Me.timeLimitField
            End Get
            Set
                Me.timeLimitField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class DownloadApplication
        
        ''' <summary>
        ''' The element is named ApplicationId with a lowercase d, while AddFileToApplication uses
        ''' ApplicationID. XML names are case-sensitive, so the two spellings are different
        ''' elements, and unifying them would change one of the two messages.
        ''' </summary>
        Private applicationIdField As Integer
        
        '''<remarks/>
        Public Property ApplicationId() As Integer
            Get
                Return Me.applicationIdField
            End Get
            Set
                Me.applicationIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Public Enum DownloadType
        
        '''<remarks/>
        Apps
        
        '''<remarks/>
        SupportRequests
        
        '''<remarks/>
        OtherRequests
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Public Enum XMLFileType
        
        '''<remarks/>
        StatusUpdate
        
        '''<remarks/>
        PaymentRequest
        
        '''<remarks/>
        NewApplications
        
        '''<remarks/>
        OtherRequests
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Public Enum Type
        
        '''<remarks/>
        ReceiveXMLFile
        
        '''<remarks/>
        CreateDownloadList
        
        '''<remarks/>
        DownloadFile
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class ReceiveXMLFile
        
        ''' <summary>
        ''' Enum values are written as member names, not numbers; for example, PaymentRequest is
        ''' written as the text PaymentRequest. A new instance holds StatusUpdate, the first member
        ''' with value 0, so leaving FileType unset still sends StatusUpdate rather than failing. A
        ''' name in incoming XML that matches no member makes deserialization throw.
        ''' </summary>
        Private fileTypeField As XMLFileType
        
        ''' <summary>
        ''' Raw file contents. The base64Binary setting on File makes XmlSerializer write them as
        ''' base64 text at four characters per three bytes, rounded up: 3 bytes become 4 characters,
        ''' and 10 bytes become 16 (4 groups of 4). Nothing omits the element, while a zero-length
        ''' array writes an empty one.
        ''' </summary>
        Private fileField() As Byte
        
        '''<remarks/>
        Public Property FileType() As XMLFileType
            Get
                Return Me.fileTypeField
            End Get
            Set
                Me.fileTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property File() As Byte()
            Get
                ' Returns the stored array itself, so a caller that edits the returned bytes
                ' changes what this object will serialize.
                Return Me.fileField
            End Get
            Set
                ' Keeps the caller's array reference, so later changes the caller makes to that
                ' array show up here too.
                Me.fileField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class CreateDownloadList
        
        ''' <summary>
        ''' DownloadType.OtherRequests and XMLFileType.OtherRequests share a member name but belong
        ''' to different enums and different XML types. Left unset, this field holds Apps (value 0),
        ''' and Apps is what is sent.
        ''' </summary>
        Private typeField As DownloadType
        
        '''<remarks/>
        Public Property Type() As DownloadType
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class ValidateQueue
        
        ''' <summary>
        ''' Serialized as the XML boolean text true or false. It is False when unset, which is also
        ''' what a reply without this element reads back as.
        ''' </summary>
        Private createNewListField As Boolean
        
        '''<remarks/>
        Public Property CreateNewList() As Boolean
            Get
                Return Me.createNewListField
            End Get
            Set
                Me.createNewListField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class AddFileToApplication
        
        ''' <summary>
        ''' Holds XML as an ordinary string. XmlSerializer escapes characters such as &lt; and &amp;
        ''' into entities, so the markup travels as text inside one element and reads back as the
        ''' same string, not as child elements.
        ''' </summary>
        Private xmlDataField As String
        
        ''' <summary>
        ''' Holds 0 until assigned; an Integer has no separate unset state for this identifier.
        ''' </summary>
        Private applicationIDField As Integer
        
        Private docTypeField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Revision, sheet and document numbers are strings, so leading zeros or letters pass
        ''' through unchanged. A Nothing value omits its element, while an empty string writes an
        ''' empty element, so the two cases produce different XML.
        ''' </summary>
        Private revNoField As String
        
        Private sheetNoField As String
        
        Private docNoField As String
        
        ''' <summary>
        ''' The directory text is sent exactly as set; this class does no path joining, separator
        ''' handling or existence check.
        ''' </summary>
        Private directoryField As String
        
        '''<remarks/>
        Public Property XmlData() As String
            Get
                ' XmlSerializer writes these elements in the order the properties are declared, so
                ' moving a property block in this class reorders the XML sent for this type.
                Return Me.xmlDataField
            End Get
            Set
                Me.xmlDataField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ApplicationID() As Integer
            Get
                Return Me.applicationIDField
            End Get
            Set
                Me.applicationIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DocType() As String
            Get
                Return Me.docTypeField
            End Get
            Set
                Me.docTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RevNo() As String
            Get
                Return Me.revNoField
            End Get
            Set
                Me.revNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property SheetNo() As String
            Get
                Return Me.sheetNoField
            End Get
            Set
                Me.sheetNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DocNo() As String
            Get
                Return Me.docNoField
            End Get
            Set
                Me.docNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Directory() As String
            Get
                Return Me.directoryField
            End Get
            Set
                Me.directoryField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class AddObject
        
        ''' <summary>
        ''' XmlData here escapes markup in the same way as AddFileToApplication.XmlData. It sits
        ''' beside three Integer identifiers that each default to 0.
        ''' </summary>
        Private xmlDataField As String
        
        Private physicalDocIdField As Integer
        
        ''' <summary>
        ''' Because this is an Integer, "no parent" can only be expressed as some number, and an
        ''' unassigned parent is sent as 0.
        ''' </summary>
        Private parentObjectIDField As Integer
        
        ''' <summary>
        ''' The object type is a bare Integer here, as in ListApplications, DeleteObject,
        ''' ListObject, AddedObject and Application.ObjectTypeID. No enum in this file maps names to
        ''' these numbers, and nothing here checks that a value is known.
        ''' </summary>
        Private objectTypeField As Integer
        
        '''<remarks/>
        Public Property XmlData() As String
            Get
                Return Me.xmlDataField
            End Get
            Set
                Me.xmlDataField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PhysicalDocId() As Integer
            Get
                Return Me.physicalDocIdField
            End Get
            Set
                Me.physicalDocIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ParentObjectID() As Integer
            Get
                Return Me.parentObjectIDField
            End Get
            Set
                Me.parentObjectIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ObjectType() As Integer
            Get
                Return Me.objectTypeField
            End Get
            Set
                Me.objectTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class DeleteObject
        
        Private objectTypeField As Integer
        
        ''' <summary>
        ''' DeleteObject names its target with three Integers, each 0 until assigned, so all three
        ''' need values before the instance is put on a Request.
        ''' </summary>
        Private websiteIDField As Integer
        
        Private objectIDField As Integer
        
        '''<remarks/>
        Public Property ObjectType() As Integer
            Get
                Return Me.objectTypeField
            End Get
            Set
                Me.objectTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property WebsiteID() As Integer
            Get
                Return Me.websiteIDField
            End Get
            Set
                Me.websiteIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ObjectID() As Integer
            Get
                Return Me.objectIDField
            End Get
            Set
                Me.objectIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class ListObject
        
        ''' <summary>
        ''' ListObject carries only this one number, which is sent as 0 when never set.
        ''' </summary>
        Private objectTypeField As Integer
        
        '''<remarks/>
        Public Property ObjectType() As Integer
            Get
                Return Me.objectTypeField
            End Get
            Set
                Me.objectTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class Transformation
        
        ''' <summary>
        ''' From and ToType are two independent Integers that travel together with a DataSet. Each
        ''' reads back as 0 when its element is missing.
        ''' </summary>
        Private fromField As Integer
        
        Private toTypeField As Integer
        
        ''' <summary>
        ''' XmlSerializer hands a DataSet to its own IXmlSerializable implementation, which writes
        ''' an inline schema and then the data, so table, column and type definitions travel with
        ''' the rows. Nothing omits the element.
        ''' </summary>
        Private dataSetField As DataSet
        
        '''<remarks/>
        Public Property From() As Integer
            Get
                Return Me.fromField
            End Get
            Set
                Me.fromField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ToType() As Integer
            Get
                Return Me.toTypeField
            End Get
            Set
                Me.toTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DataSet() As DataSet
            Get
                ' Returns the same DataSet instance, so edits made to tables through the returned
                ' reference change this object.
                Return Me.dataSetField
            End Get
            Set
                Me.dataSetField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class Application
        
        ''' <summary>
        ''' The form name is a String, which stays Nothing and is left out of the XML until set. The
        ''' three identifiers below are Integers that read 0 when absent.
        ''' </summary>
        Private applicationFormNameField As String
        
        Private objectTypeIDField As Integer
        
        Private applicationIdField As Integer
        
        Private additionalDocumentPhysicalIDField As Integer
        
        '''<remarks/>
        Public Property ApplicationFormName() As String
            Get
                Return Me.applicationFormNameField
            End Get
            Set
                Me.applicationFormNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ObjectTypeID() As Integer
            Get
                Return Me.objectTypeIDField
            End Get
            Set
                Me.objectTypeIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ApplicationId() As Integer
            Get
                Return Me.applicationIdField
            End Get
            Set
                Me.applicationIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AdditionalDocumentPhysicalID() As Integer
            Get
                Return Me.additionalDocumentPhysicalIDField
            End Get
            Set
                Me.additionalDocumentPhysicalIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class OnlyUploadFile
        
        ''' <summary>
        ''' Written as true or false; left unset, it sends False.
        ''' </summary>
        Private overwriteField As Boolean
        
        ''' <summary>
        ''' The property is spelled fileName with a lowercase f, so the element is fileName.
        ''' Request.FileName, with a capital F, is a different XML name, and recasing either one
        ''' changes the format.
        ''' </summary>
        Private fileNameField As String
        
        ''' <summary>
        ''' As in AddFileToApplication, the directory text passes through unchanged.
        ''' </summary>
        Private directoryField As String
        
        '''<remarks/>
        Public Property Overwrite() As Boolean
            Get
                Return Me.overwriteField
            End Get
            Set
                Me.overwriteField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Directory() As String
            Get
                Return Me.directoryField
            End Get
            Set
                Me.directoryField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class Request
        
        ''' <summary>
        ''' Request has one slot per payload type, and nothing here restricts how many are filled.
        ''' Each slot left as Nothing is omitted from the XML. RequestType is a value type, so it is
        ''' always written; the message therefore contains RequestType plus whichever payloads were
        ''' assigned.
        ''' </summary>
        Private onlyUploadFileField As OnlyUploadFile
        
        Private deleteObjectField As DeleteObject
        
        Private listObjectField As ListObject
        
        Private applicationField As Application
        
        Private transformationField As Transformation
        
        ''' <summary>
        ''' The property Addobject, with a lowercase o, sets the element name. The class name
        ''' AddObject names only the XML type, so the element Addobject carries the type AddObject.
        ''' </summary>
        Private addobjectField As AddObject
        
        ''' <summary>
        ''' The element is FiletoAdd even though its type is AddFileToApplication. Renaming this
        ''' property changes the element name, while renaming the class changes only the XML type
        ''' name.
        ''' </summary>
        Private filetoAddField As AddFileToApplication
        
        Private fileListField As FileList
        
        Private validateQueueField As ValidateQueue
        
        Private createDownloadListField As CreateDownloadList
        
        Private receiveXMLFileField As ReceiveXMLFile
        
        Private downloadApplicationField As DownloadApplication
        
        Private listApplicationsField As ListApplications
        
        ''' <summary>
        ''' FileName and ObjFile sit at Request level, independent of the nested payloads. Both are
        ''' omitted when Nothing.
        ''' </summary>
        Private fileNameField As String
        
        ''' <summary>
        ''' ObjFile is base64-encoded like ReceiveXMLFile.File, so the payload grows by a third in
        ''' the message: 3,000,000 bytes become 4,000,000 characters.
        ''' </summary>
        Private objFileField() As Byte
        
        ''' <summary>
        ''' Within this namespace, Type resolves to the enum declared above, not System.Type,
        ''' because a type in the enclosing namespace is found before one reached through Imports
        ''' System. Its default is ReceiveXMLFile (value 0), so a Request built without setting
        ''' RequestType is sent as ReceiveXMLFile.
        ''' </summary>
        Private requestTypeField As Type
        
        '''<remarks/>
        Public Property OnlyUploadFile() As OnlyUploadFile
            Get
                Return Me.onlyUploadFileField
            End Get
            Set
                Me.onlyUploadFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DeleteObject() As DeleteObject
            Get
                Return Me.deleteObjectField
            End Get
            Set
                Me.deleteObjectField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ListObject() As ListObject
            Get
                Return Me.listObjectField
            End Get
            Set
                Me.listObjectField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Application() As Application
            Get
                Return Me.applicationField
            End Get
            Set
                Me.applicationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Transformation() As Transformation
            Get
                Return Me.transformationField
            End Get
            Set
                Me.transformationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Addobject() As AddObject
            Get
                Return Me.addobjectField
            End Get
            Set
                Me.addobjectField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FiletoAdd() As AddFileToApplication
            Get
                Return Me.filetoAddField
            End Get
            Set
                Me.filetoAddField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FileList() As FileList
            Get
                Return Me.fileListField
            End Get
            Set
                Me.fileListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ValidateQueue() As ValidateQueue
            Get
                Return Me.validateQueueField
            End Get
            Set
                Me.validateQueueField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CreateDownloadList() As CreateDownloadList
            Get
                Return Me.createDownloadListField
            End Get
            Set
                Me.createDownloadListField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ReceiveXMLFile() As ReceiveXMLFile
            Get
                Return Me.receiveXMLFileField
            End Get
            Set
                Me.receiveXMLFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DownloadApplication() As DownloadApplication
            Get
                Return Me.downloadApplicationField
            End Get
            Set
                Me.downloadApplicationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ListApplications() As ListApplications
            Get
                Return Me.listApplicationsField
            End Get
            Set
                Me.listApplicationsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property ObjFile() As Byte()
            Get
                Return Me.objFileField
            End Get
            Set
                Me.objFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RequestType() As Type
            Get
                Return Me.requestTypeField
            End Get
            Set
                Me.requestTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class Response
        
        ''' <summary>
        ''' StoredFile and AddedObject carry object identifiers in nested elements. Each is Nothing,
        ''' and absent from the XML, unless filled.
        ''' </summary>
        Private storedFileField As AddedFile
        
        ''' <summary>
        ''' Spelled DownLoadfileName, so the element has exactly that casing. XML read into this
        ''' type must use the same spelling, or XmlSerializer skips the element and the value stays
        ''' Nothing.
        ''' </summary>
        Private downLoadfileNameField As String
        
        Private objFileField() As Byte
        
        ''' <summary>
        ''' Error text as a plain string; it is Nothing and absent from the XML when not set.
        ''' </summary>
        Private lastErrorField As String
        
        ''' <summary>
        ''' A Boolean, so a reply with no Result element reads back as False, the same as an
        ''' explicit false.
        ''' </summary>
        Private resultField As Boolean
        
        Private dataSetField As DataSet
        
        Private addedObjectField As AddedObject
        
        '''<remarks/>
        Public Property StoredFile() As AddedFile
            Get
                Return Me.storedFileField
            End Get
            Set
                Me.storedFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DownLoadfileName() As String
            Get
                Return Me.downLoadfileNameField
            End Get
            Set
                Me.downLoadfileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property ObjFile() As Byte()
            Get
                Return Me.objFileField
            End Get
            Set
                Me.objFileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LastError() As String
            Get
                Return Me.lastErrorField
            End Get
            Set
                Me.lastErrorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Result() As Boolean
            Get
                Return Me.resultField
            End Get
            Set
                Me.resultField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DataSet() As DataSet
            Get
                Return Me.dataSetField
            End Get
            Set
                Me.dataSetField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AddedObject() As AddedObject
            Get
                Return Me.addedObjectField
            End Get
            Set
                Me.addedObjectField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class AddedFile
        
        ''' <summary>
        ''' AddedFile carries only this ID, which reads 0 when absent.
        ''' </summary>
        Private objectIDField As Integer
        
        '''<remarks/>
        Public Property ObjectID() As Integer
            Get
                Return Me.objectIDField
            End Get
            Set
                Me.objectIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class AddedObject
        
        Private objectTypeField As Integer
        
        ''' <summary>
        ''' AddedObject pairs an object type with an ID; both are Integers that default to 0.
        ''' </summary>
        Private objectIDField As Integer
        
        '''<remarks/>
        Public Property ObjectType() As Integer
            Get
                Return Me.objectTypeField
            End Get
            Set
                Me.objectTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ObjectID() As Integer
            Get
                Return Me.objectIDField
            End Get
            Set
                Me.objectIDField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class Token
        
        ''' <summary>
        ''' Environment and UserInfo refer to classes that declare no members. Each serializes as an
        ''' empty element, or is omitted when Nothing, so as declared here they carry nothing beyond
        ''' their presence.
        ''' </summary>
        Private environmentField As [Environment]
        
        Private userInfoField As User
        
        ''' <summary>
        ''' Valid is False on a new instance and when the element is missing, so a Token whose XML
        ''' lacks the flag reads as not valid.
        ''' </summary>
        Private validField As Boolean
        
        Private messageField As String
        
        Private userIDField As Integer
        
        ''' <summary>
        ''' The nested Authority is written as a child element with its five members, including a
        ''' DataSet.
        ''' </summary>
        Private authorityField As Authority
        
        ''' <summary>
        ''' The property is named key in lowercase, so the element is key; recasing it changes the
        ''' XML name.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Date is a value type, so it is always written, as an xs:dateTime string. When the
        ''' element is missing on read, the field keeps Date.MinValue.
        ''' </summary>
        Private createdField As Date
        
        '''<remarks/>
        Public Property Environment() As [Environment]
            Get
                Return Me.environmentField
            End Get
            Set
                Me.environmentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserInfo() As User
            Get
                Return Me.userInfoField
            End Get
            Set
                Me.userInfoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Valid() As Boolean
            Get
                Return Me.validField
            End Get
            Set
                Me.validField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserID() As Integer
            Get
                Return Me.userIDField
            End Get
            Set
                Me.userIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Authority() As Authority
            Get
                Return Me.authorityField
            End Get
            Set
                Me.authorityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property key() As String
            Get
                Return Me.keyField
            End Get
            Set
                Me.keyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Created() As Date
            Get
                Return Me.createdField
            End Get
            Set
                Me.createdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class FileList
        
        ''' <summary>
        ''' FileList spells its properties Dataset and Filename, unlike DataSet and FileName
        ''' elsewhere in this file. Each spelling is a distinct XML element name.
        ''' </summary>
        Private datasetField As DataSet
        
        Private filenameField As String
        
        '''<remarks/>
        Public Property Dataset() As DataSet
            Get
                Return Me.datasetField
            End Get
            Set
                Me.datasetField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Filename() As String
            Get
                Return Me.filenameField
            End Get
            Set
                Me.filenameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class Authority
        
        ''' <summary>
        ''' ParentObjectId and AuthorityId are Integers that default to 0, following the same
        ''' unset-equals-zero rule as the other identifiers.
        ''' </summary>
        Private parentObjectIdField As Integer
        
        Private authorityIdField As Integer
        
        ''' <summary>
        ''' Free text with no list of allowed values defined here; it is Nothing and omitted from
        ''' the XML when unset.
        ''' </summary>
        Private preferredDeliveryMechanismField As String
        
        ''' <summary>
        ''' Applications is a DataSet serialized with its schema, so a Token that contains an
        ''' Authority can carry a full set of tables.
        ''' </summary>
        Private applicationsField As DataSet
        
        Private nameField As String
        
        '''<remarks/>
        Public Property ParentObjectId() As Integer
            Get
                Return Me.parentObjectIdField
            End Get
            Set
                Me.parentObjectIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AuthorityId() As Integer
            Get
                Return Me.authorityIdField
            End Get
            Set
                Me.authorityIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PreferredDeliveryMechanism() As String
            Get
                Return Me.preferredDeliveryMechanismField
            End Get
            Set
                Me.preferredDeliveryMechanismField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Applications() As DataSet
            Get
                Return Me.applicationsField
            End Get
            Set
                Me.applicationsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class [Environment]
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class User
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetTransformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetTransformationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetTransformationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The whole array from the asynchronous call is kept, but Result reads only index 0, where
        ''' the operation's single return value sits.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in the same assembly. The base class stores the
        ''' exception, cancelled flag and user state that RaiseExceptionIfNecessary consults.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array reference, not a copy.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Response
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, or an InvalidOperationException when it was cancelled. Doing
                ' this before indexing means a failed call surfaces its own error rather than a
                ' cast or index error on results.
                Me.RaiseExceptionIfNecessary
                ' Casting to a reference type lets Nothing through as Nothing, while an object of
                ' any other type throws InvalidCastException.
                Return CType(Me.results(0),Response)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetAuthorityObjectTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetAuthorityObjectTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetAuthorityObjectTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' A handler that checks e.Error and e.Cancelled before reading Result avoids this
                ' throw; otherwise, reading Result must be prepared for an exception.
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Integer uses Visual Basic's runtime conversion rather than
                ' a strict unbox. A boxed Integer 42 returns 42, Nothing returns 0, a boxed String
                ' "42" also converts to 42, and a non-numeric string throws InvalidCastException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getAppIDGivenBackOfficeIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' As in every class of this kind, the array is stored untouched, and interpretation is
            ' deferred until Result is read.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Because Nothing converts to 0, an empty results slot is indistinguishable from
                ' an application ID of 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getAppTypeGivenBackOfficeIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the type as a bare Integer under the same Nothing-to-0 rule; no enum
                ' here interprets the number.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getAppIDGivenSubmissionIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' The three Integer-returning wrappers differ only in class name and in the
                ' handler delegate that receives them.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetRequestObjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetRequestObjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetRequestObjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Request
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the Request as deserialized, with RequestType and whichever payload
                ' slots were present; absent slots are Nothing.
                Return CType(Me.results(0),Request)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetObjectSchemaCompletedEventHandler(ByVal sender As Object, ByVal e As GetObjectSchemaCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetObjectSchemaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to String passes Nothing through and converts other values with Visual
                ' Basic's string conversion, so a boxed 5 would become "5".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ProcessRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Response
            Get
                Me.RaiseExceptionIfNecessary
                ' A call that completes without an exception can still return a Response whose
                ' Result is False, so the exception path and the flag are separate checks.
                Return CType(Me.results(0),Response)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class LoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Token
            Get
                Me.RaiseExceptionIfNecessary
                ' Successful completion only means a Token arrived. Its Valid and Message members
                ' are separate data to inspect.
                Return CType(Me.results(0),Token)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetObjectTypeInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetObjectTypeInfoCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetObjectTypeInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' The object type information comes back as one String, and any structure inside
                ' it is left to the caller to parse.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetFileListObjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileListObjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFileListObjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The exception, cancelled flag and user state pass unchanged to
            ' AsyncCompletedEventArgs, which exposes them as Error, Cancelled and UserState.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As FileList
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast lets Nothing through, so Result can be Nothing when index 0 holds no
                ' FileList.
                Return CType(Me.results(0),FileList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub CheckFunctionalityCompletedEventHandler(ByVal sender As Object, ByVal e As CheckFunctionalityCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class CheckFunctionalityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing converts to False here, so a missing value reads the same as an explicit
                ' false.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub ProcessRequestCompletedEventHandler(ByVal sender As Object, ByVal e As ProcessRequestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub LoginCompletedEventHandler(ByVal sender As Object, ByVal e As LoginCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub getAppIDGivenBackOfficeIDCompletedEventHandler(ByVal sender As Object, ByVal e As getAppIDGivenBackOfficeIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub getAppTypeGivenBackOfficeIDCompletedEventHandler(ByVal sender As Object, ByVal e As getAppTypeGivenBackOfficeIDCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub getAppIDGivenSubmissionIDCompletedEventHandler(ByVal sender As Object, ByVal e As getAppIDGivenSubmissionIDCompletedEventArgs)
    
End Namespace
