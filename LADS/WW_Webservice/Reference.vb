' Declares the message shapes exchanged with an XML web service and the support types for its
' asynchronous calls. The data classes hold only private fields behind get/set properties, so the
' XmlSerializer reads and writes them by property name within one XML namespace. A Request bundles
' one payload slot per kind of operation with a RequestType selector, and a Response carries back
' a success flag, error text, optional file bytes, a DataSet and identifiers of added items. Token
' groups a login outcome with the caller's Authority. Each CompletedEventArgs class keeps the raw
' results array given to its Friend constructor; reading Result first rethrows any stored error or
' cancellation, then casts element 0 to the call's return type. Option Strict Off lets those casts
' from Object compile as late-bound runtime conversions.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WW_Webservice
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class Token
        
        ''' <summary>
        ''' Holds what a login hands back: a validity flag, message, user id, authority details, a
        ''' key string and a creation time. No setter checks anything, so a Token can hold Valid =
        ''' False together with a filled key; callers must read Valid rather than infer success from
        ''' other fields. Environment here names the Environment class of this namespace, not
        ''' System.Environment, because types in the enclosing namespace are found before those from
        ''' the System import.
        ''' </summary>
        Private environmentField As Environment
        
        Private userInfoField As User
        
        ''' <summary>
        ''' Starts False, so a Token built locally, or read from XML that lacks this element, counts
        ''' as not valid until something sets it.
        ''' </summary>
        Private validField As Boolean
        
        ''' <summary>
        ''' Free text kept next to Valid; nothing in this class ties its content to the flag, so it
        ''' may be empty or Nothing on success or failure alike.
        ''' </summary>
        Private messageField As String
        
        ''' <summary>
        ''' Zero until assigned, and zero is also what an absent element leaves behind, so this
        ''' value alone cannot tell a missing user id from a real id of 0.
        ''' </summary>
        Private userIDField As Integer
        
        Private authorityField As Authority
        
        ''' <summary>
        ''' Exposed through the lower-case property key; the serializer uses the property name as
        ''' the element name, so renaming or recasing that property changes the XML it expects.
        ''' </summary>
        Private keyField As String
        
        ''' <summary>
        ''' Date is a value type, so an unset Token reports the default Date value rather than
        ''' Nothing; compare with Date.MinValue to detect a creation time that was never filled.
        ''' </summary>
        Private createdField As Date
        
        '''<remarks/>
        Public Property Environment() As Environment
            Get
                ' Returns Nothing until assigned; the Environment class declares no members here,
                ' so its instance carries only the fact that it is present.
                Return Me.environmentField
            End Get
            Set
                Me.environmentField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserInfo() As User
            Get
                ' User also declares no members here, so a UserInfo read from a message tells the
                ' caller only whether the element was there.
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
                ' Hands out the stored Authority reference itself, so a change made through the
                ' returned object is seen by every holder of this Token.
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
    Partial Public Class Environment
        
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class AddedObject
        
        ''' <summary>
        ''' Pair of integers that Response.AddedObject uses to report an item the service added.
        ''' Both read 0 until set, so an untouched instance looks the same as one reporting type 0
        ''' and id 0.
        ''' </summary>
        Private objectTypeField As Integer
        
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
    Partial Public Class AddedFile
        
        ''' <summary>
        ''' Carries only an id; Response.StoredFile uses this type, which keeps a stored file's
        ''' identifier separate from an added object's pair of values.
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
    Partial Public Class Response
        
        ''' <summary>
        ''' One reply shape shared by every operation: Result and LastError report the outcome, and
        ''' the other fields are filled only as an operation needs them. Fields left untouched stay
        ''' Nothing (or False for Result), so callers must test each reference property for Nothing
        ''' before use.
        ''' </summary>
        Private storedFileField As AddedFile
        
        Private downLoadfileNameField As String
        
        ''' <summary>
        ''' Raw file bytes; the base64Binary data type on ObjFile makes the serializer write them as
        ''' base64 text in one element and turn that text back into bytes on read. For example, the
        ''' three bytes 1, 2, 3 travel as the four characters AQID.
        ''' </summary>
        Private objFileField() As Byte
        
        ''' <summary>
        ''' Failure text; nothing in this class requires it to be empty when Result is True or
        ''' filled when Result is False.
        ''' </summary>
        Private lastErrorField As String
        
        ''' <summary>
        ''' False by default, so a Response whose Result element is missing reads as a failure.
        ''' </summary>
        Private resultField As Boolean
        
        ''' <summary>
        ''' DataSet implements IXmlSerializable, so the serializer hands this element to the DataSet
        ''' to write and read, schema included, rather than mapping its properties one by one.
        ''' </summary>
        Private dataSetField As System.Data.DataSet
        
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
                ' Pairs with ObjFile. The mixed capitalisation of DownLoadfileName is the element
                ' name the serializer matches, so it must stay exactly as written.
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
                ' Returns the stored array reference, not a copy; writing into the returned array
                ' changes the bytes this Response holds.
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
        Public Property DataSet() As System.Data.DataSet
            Get
                ' Same instance on every read; a DataSet altered by one caller is altered for all.
                Return Me.dataSetField
            End Get
            Set
                Me.dataSetField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AddedObject() As AddedObject
            Get
                ' Nothing unless the operation reported an added item; see AddedObject for the two
                ' values it carries.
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
    Partial Public Class ListApplications
        
        ''' <summary>
        ''' Payload kept in Request.ListApplications: an object type id and a time limit. Both are
        ''' plain integers that default to 0; no unit or range is enforced in this class.
        ''' </summary>
        Private objectTypeField As Integer
        
        Private timeLimitField As Integer
        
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
        ''' Single application id for Request.DownloadApplication; 0 when unset.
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
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind")>  _
    Partial Public Class ReceiveXMLFile
        
        ''' <summary>
        ''' XMLFileType numbers StatusUpdate 0, PaymentRequest 1, NewApplications 2 and
        ''' OtherRequests 3. The serializer writes an enum by member name, not number, so renaming a
        ''' member changes the wire text, and an unset field holds 0, which is StatusUpdate.
        ''' </summary>
        Private fileTypeField As XMLFileType
        
        ''' <summary>
        ''' Base64-encoded on the wire through the data type on File, the same way Response.ObjFile
        ''' is handled.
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
                Return Me.fileField
            End Get
            Set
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
        ''' DownloadType numbers Apps 0, SupportRequests 1 and OtherRequests 2, so a new
        ''' CreateDownloadList asks for Apps until Type is set. DownloadType.OtherRequests is a
        ''' separate member from XMLFileType.OtherRequests, which has the value 3.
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
        ''' Sole flag of the ValidateQueue payload; it reads False until set.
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
    Partial Public Class FileList
        
        ''' <summary>
        ''' Pairs a DataSet with a file name. Request.FileList carries one outward, and
        ''' GetFileListObjectCompletedEventArgs.Result returns one.
        ''' </summary>
        Private datasetField As System.Data.DataSet
        
        Private filenameField As String
        
        '''<remarks/>
        Public Property Dataset() As System.Data.DataSet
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
    Partial Public Class AddFileToApplication
        
        ''' <summary>
        ''' Payload kept in Request.FiletoAdd. XmlData is a String, so any XML it holds is escaped
        ''' as text inside one element (a less-than sign becomes &amp;lt;) rather than sent as child
        ''' elements.
        ''' </summary>
        Private xmlDataField As String
        
        ''' <summary>
        ''' Integer id of the target application; 0 when unset.
        ''' </summary>
        Private applicationIDField As Integer
        
        Private docTypeField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Revision, sheet and document numbers are all held as text, so a value such as "01" keeps
        ''' its leading zero; no numeric or format check is made.
        ''' </summary>
        Private revNoField As String
        
        Private sheetNoField As String
        
        Private docNoField As String
        
        ''' <summary>
        ''' Plain string; no path checks are made here.
        ''' </summary>
        Private directoryField As String
        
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
        ''' Payload kept in Request.Addobject. XmlData again travels as escaped text, and the three
        ''' integers default to 0, so an unset ParentObjectID or PhysicalDocId cannot be told apart
        ''' from an explicit 0.
        ''' </summary>
        Private xmlDataField As String
        
        Private physicalDocIdField As Integer
        
        Private parentObjectIDField As Integer
        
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
    Partial Public Class Transformation
        
        ''' <summary>
        ''' Two integer type ids and a DataSet, carried in Request.Transformation.
        ''' GetTransformationCompletedEventArgs returns a Response, not this type.
        ''' </summary>
        Private fromField As Integer
        
        Private toTypeField As Integer
        
        Private dataSetField As System.Data.DataSet
        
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
        Public Property DataSet() As System.Data.DataSet
            Get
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
        ''' Payload kept in Request.Application: a form name and three integer ids, each 0 when
        ''' unset. Inside this namespace the name Application refers to this class.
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
    Partial Public Class ListObject
        
        ''' <summary>
        ''' Single object type id; 0 when unset.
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
    Partial Public Class DeleteObject
        
        ''' <summary>
        ''' Three integers naming the item to delete; none is checked here, so an instance with
        ''' every value 0 can still be sent.
        ''' </summary>
        Private objectTypeField As Integer
        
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
    Partial Public Class OnlyUploadFile
        
        ''' <summary>
        ''' Upload options: an overwrite flag that reads False until set, plus a file name and a
        ''' directory. The lower-case fileName property is the element name the serializer uses.
        ''' </summary>
        Private overwriteField As Boolean
        
        Private fileNameField As String
        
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
        ''' Envelope for one call: a slot for every payload kind, a shared FileName and ObjFile, and
        ''' RequestType to record which kind is meant. Every slot starts as Nothing, and nothing in
        ''' this class stops several slots from being filled at once or checks that the filled slot
        ''' matches RequestType.
        ''' </summary>
        Private onlyUploadFileField As OnlyUploadFile
        
        Private deleteObjectField As DeleteObject
        
        Private listObjectField As ListObject
        
        Private applicationField As Application
        
        Private transformationField As Transformation
        
        Private addobjectField As AddObject
        
        ''' <summary>
        ''' Stored under the property name FiletoAdd, and that name, not the type name
        ''' AddFileToApplication, becomes the element name.
        ''' </summary>
        Private filetoAddField As AddFileToApplication
        
        Private fileListField As FileList
        
        Private validateQueueField As ValidateQueue
        
        Private createDownloadListField As CreateDownloadList
        
        Private receiveXMLFileField As ReceiveXMLFile
        
        Private downloadApplicationField As DownloadApplication
        
        Private listApplicationsField As ListApplications
        
        Private fileNameField As String
        
        ''' <summary>
        ''' Base64 on the wire through the data type on ObjFile, and returned by reference like
        ''' Response.ObjFile.
        ''' </summary>
        Private objFileField() As Byte
        
        ''' <summary>
        ''' Type resolves to the enum of this namespace (ReceiveXMLFile 0, CreateDownloadList 1,
        ''' DownloadFile 2), not System.Type, because names in the enclosing namespace win over the
        ''' System import. A new Request therefore reports ReceiveXMLFile until RequestType is set.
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
    Partial Public Class Authority
        
        ''' <summary>
        ''' Authority details attached to a Token: two integer ids that read 0 when unset, a
        ''' delivery mechanism and a name held as free text, and an Applications DataSet.
        ''' </summary>
        Private parentObjectIdField As Integer
        
        Private authorityIdField As Integer
        
        Private preferredDeliveryMechanismField As String
        
        ''' <summary>
        ''' Applications is a DataSet, not a list of Application objects; its tables hold whatever
        ''' columns the service sends.
        ''' </summary>
        Private applicationsField As System.Data.DataSet
        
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
        Public Property Applications() As System.Data.DataSet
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
    Partial Public Class User
        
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
        
        ''' <summary>
        ''' Keeps the results array exactly as given. The constructor is Friend, so only code in
        ''' this assembly builds these arguments, and it neither copies nor checks the array.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Passes error, cancellation and user state to AsyncCompletedEventArgs, which exposes them
        ''' as Error, Cancelled and UserState; results is kept for Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws before any cast: a TargetInvocationException wrapping Error when Error is
                ' set, otherwise an InvalidOperationException when Cancelled is True. Reading
                ' Result after a failed or cancelled call therefore never yields a value.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict Off this CType is a runtime Boolean conversion: a boxed
                ' Boolean comes back as is and a Nothing element gives False. A Nothing or empty
                ' results array throws on the index instead.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class LoginCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same pattern as the other completion arguments, with a Token as the result type.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Token
            Get
                ' Rethrows a stored error or cancellation before results is touched.
                Me.RaiseExceptionIfNecessary
                ' Cast to a class type: a Nothing element stays Nothing, and an element of any
                ' other type throws InvalidCastException.
                Return CType(Me.results(0),Token)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class getAppIDGivenBackOfficeIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Integer-result completion arguments; the array is stored without checks.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Same order as the other Result getters: rethrow first, then convert.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to 0, the same value as a genuine result of 0, so
                ' callers cannot tell the two apart from Result alone.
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
        
        ''' <summary>
        ''' Integer-result completion arguments built the same way as the class above.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Runtime conversion to Integer; a boxed Integer is unboxed unchanged.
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
        
        ''' <summary>
        ''' Integer-result completion arguments; results is kept for Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 again reads as 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetObjectTypeInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' String-result completion arguments.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a stored error or cancellation first.
                Me.RaiseExceptionIfNecessary
                ' Runtime conversion to String: a Nothing element stays Nothing, and a non-string
                ' element becomes its text form, so a boxed 7 would read as "7".
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetAuthorityObjectTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Integer-result completion arguments.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing in element 0 reads as 0; an empty results array throws
                ' IndexOutOfRangeException.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetRequestObjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Completion arguments whose result is a Request.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Request
            Get
                Me.RaiseExceptionIfNecessary
                ' Reference cast; Nothing passes through and any other type throws
                ' InvalidCastException.
                Return CType(Me.results(0),Request)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFileListObjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Completion arguments whose result is a FileList.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As FileList
            Get
                Me.RaiseExceptionIfNecessary
                ' Nothing passes through as Nothing, so check before reading Dataset or Filename.
                Return CType(Me.results(0),FileList)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ProcessRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Completion arguments whose result is a Response.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Response
            Get
                Me.RaiseExceptionIfNecessary
                ' The returned Response may itself report failure through Result and LastError
                ' even when no exception was raised here.
                Return CType(Me.results(0),Response)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute()>  _
    Public Enum DownloadType
        
        '''<remarks/>
        Apps = 0
        
        '''<remarks/>
        SupportRequests = 1
        
        '''<remarks/>
        OtherRequests = 2
    End Enum
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute()>  _
    Public Enum XMLFileType
        
        '''<remarks/>
        StatusUpdate = 0
        
        '''<remarks/>
        PaymentRequest = 1
        
        '''<remarks/>
        NewApplications = 2
        
        '''<remarks/>
        OtherRequests = 3
    End Enum
    
    '''<remarks/>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.mivovik.com/whirlwind"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.3074"),  _
     System.SerializableAttribute()>  _
    Public Enum Type
        
        '''<remarks/>
        ReceiveXMLFile = 0
        
        '''<remarks/>
        CreateDownloadList = 1
        
        '''<remarks/>
        DownloadFile = 2
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetAuthorityObjectTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetAuthorityObjectTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetFileListObjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileListObjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetObjectSchemaCompletedEventHandler(ByVal sender As Object, ByVal e As GetObjectSchemaCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetObjectTypeInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetObjectTypeInfoCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetRequestObjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetRequestObjectCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053")>  _
    Public Delegate Sub GetTransformationCompletedEventHandler(ByVal sender As Object, ByVal e As GetTransformationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetObjectSchemaCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' String-result completion arguments, built and read like
        ''' GetObjectTypeInfoCompletedEventArgs.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a stored error or cancellation before the cast.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element stays Nothing; other values are turned into text by the
                ' runtime conversion.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.3053"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetTransformationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Completion arguments whose result is a Response rather than a Transformation.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Response
            Get
                ' Error and cancellation are checked before the array is read, so a failed call
                ' throws here instead of returning Nothing.
                Me.RaiseExceptionIfNecessary
                ' Reference cast to Response; inspect its Result and LastError for the service's
                ' own outcome.
                Return CType(Me.results(0),Response)
            End Get
        End Property
    End Class
End Namespace
