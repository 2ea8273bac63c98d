' Declares the SOAP-encoded message types exchanged with the service in the "urn:jallator"
' namespace, plus three top-level classes outside that namespace. The namespaced classes hold only
' public fields and no logic: a serializer fills or reads them, and nested fields such as
' TransactionObject.Details or CustomerObject.BillingAddress build a tree of these types. Counts
' and identifiers marked as xsd integer are held as String, so callers convert them themselves, as
' BatchStatus.SetData does when it copies the wire BatchStatus into a simpler local shape.
Imports System.Xml.Serialization
Namespace com.jallator.www
#Region "Soap Types"
    ''' <summary>
    ''' Wire type names come from these attributes in the "urn:jallator" namespace, but element names
    ''' come from the public field names. Renaming a field changes the message the service sees, so
    ''' names such as billing_Account or vc_MEN must stay as they are.
    ''' </summary>
    <System.Xml.Serialization.SoapTypeAttribute("ueSecurityToken", "urn:jallator")> _
    Public Class ueSecurityToken
        ''' <summary>
        ''' The token is just these three values. Nothing here computes PinHash or fills ClientIP,
        ''' so the caller builds the ueHash before sending.
        ''' </summary>
        Public PinHash As ueHash
        Public SourceKey As String
        Public ClientIP As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("ueHash", "urn:jallator")> _
    Public Class ueHash
        Public HashValue As String
        Public Seed As String
        ''' <summary>
        ''' The brackets only escape the Visual Basic keyword, and the serialized element is still
        ''' named Type.
        ''' </summary>
        Public [Type] As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("FieldValue", "urn:jallator")> _
    Public Class FieldValue
        ''' <summary>
        ''' FieldValue is a generic name and value pair. Both parts are free text, and this class
        ''' does not check Field.
        ''' </summary>
        Public Field As String
        Public Value As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("SearchParam", "urn:jallator")> _
    Public Class SearchParam
        Public Field As String
        ''' <summary>
        ''' Type is free text, so this class does not enforce which kinds of comparison are
        ''' accepted.
        ''' </summary>
        Public [Type] As String
        Public Value As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("MerchantSearchResult", "urn:jallator")> _
    Public Class MerchantSearchResult
        ''' <summary>
        ''' With DataType integer, the serializer treats this field as xsd:integer, which .NET maps
        ''' to String because that schema type is unbounded.
        ''' </summary>
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Limit As String
        ''' <summary>
        ''' Merchants is typed Object, so the value assigned decides its encoded type, and code
        ''' reading it must cast it before use.
        ''' </summary>
        Public Merchants As Object
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public MerchantsMatched As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public MerchantsReturned As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public StartIndex As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("MerchantObject", "urn:jallator")> _
    Public Class MerchantObject
        Public City As String
        Public Company As String
        Public Contact As String
        Public Country As String
        Public Email As String
        Public Fax As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public MerchID As String
        Public Phone As String
        Public State As String
        Public Street As String
        Public Street2 As String
        Public Zip As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("TransactionDetail", "urn:jallator")> _
    Public Class TransactionDetail
        ''' <summary>
        ''' These Double and Boolean fields are value types with no companion Specified flag, so
        ''' each one is always written. A detail with only Amount set to 10.5 still sends Tax, Tip,
        ''' Discount, Shipping and Subtotal as 0, and NonTax as false.
        ''' </summary>
        Public Amount As Double
        Public Description As String
        Public Discount As Double
        Public Invoice As String
        Public NonTax As Boolean
        Public OrderID As String
        Public PONum As String
        Public Shipping As Double
        Public Subtotal As Double
        Public Tax As Double
        Public Tip As Double
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("TransactionObject", "urn:jallator")> _
    Public Class TransactionObject
        Public AccountHolder As String
        ''' <summary>
        ''' BillingAddress and ShippingAddress share the Address type but are separate fields, so
        ''' filling one never fills the other.
        ''' </summary>
        Public BillingAddress As Address
        Public CheckData As CheckData
        Public CreditCardData As CreditCardData
        ''' <summary>
        ''' CheckTrace, ExtendedData and LineItemData are typed Object. The value assigned sets the
        ''' encoded type of each, and code reading a response must cast them.
        ''' </summary>
        Public CheckTrace As Object
        Public ClientIP As String
        Public CustomerID As String
        ''' <summary>
        ''' The brackets escape the DateTime type name. The value stays a String, so no date parsing
        ''' or time zone handling happens in this class.
        ''' </summary>
        Public [DateTime] As String
        Public Details As TransactionDetail
        Public ExtendedData As Object
        Public LineItemData As Object
        Public Response As TransactionResponse
        Public ServerIP As String
        Public ShippingAddress As Address
        Public Source As String
        Public Status As String
        Public User As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("Address", "urn:jallator")> _
    Public Class Address
        Public City As String
        Public Company As String
        Public Country As String
        Public Email As String
        Public Fax As String
        Public FirstName As String
        Public LastName As String
        Public Phone As String
        Public State As String
        Public Street As String
        Public Street2 As String
        Public Zip As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("CheckData", "urn:jallator")> _
    Public Class CheckData
        Public Account As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public CheckNumber As String
        Public DriversLicense As String
        Public DriversLicenseState As String
        Public Routing As String
        Public SSN As String
    End Class
    <System.Xml.Serialization.SoapTypeAttribute("CreditCardData", "urn:jallator")> _
    Public Class CreditCardData
        Public AvsStreet As String
        ''' <summary>
        ''' AvsZip and CardExpiration are Object rather than String, so a number and a string
        ''' assigned here are encoded with different xsi types.
        ''' </summary>
        Public AvsZip As Object
        Public CardCode As String
        Public CardExpiration As Object
        Public CardNumber As String
        ''' <summary>
        ''' CardPresent and InternalCardAuth are always sent and default to false when never set,
        ''' because Boolean fields cannot be left out.
        ''' </summary>
        Public CardPresent As Boolean
        Public CardType As String
        Public CAVV As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public ECI As String
        Public InternalCardAuth As Boolean
        Public MagStripe As String
        Public MagSupport As String
        Public Pares As String
        Public TermType As String
        Public XID As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("TransactionResponse", "urn:jallator")> _
    Public Class TransactionResponse
        Public AcsUrl As String
        Public AuthCode As String
        Public AvsResult As String
        Public AvsResultCode As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public BatchNum As String
        Public CardCodeResult As String
        Public CardCodeResultCode As String
        ''' <summary>
        ''' Error is bracketed because it is a Visual Basic keyword. ErrorCode below carries the
        ''' code as integer-typed text.
        ''' </summary>
        Public [Error] As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public ErrorCode As String
        Public Payload As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public RefNum As String
        Public Result As String
        Public ResultCode As String
        Public VpasResultCode As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("TransactionSearchResult", "urn:jallator")> _
    Public Class TransactionSearchResult
        ''' <summary>
        ''' Each category pairs a Double amount with an integer-typed String count, for example
        ''' SalesAmount with SalesCount, so amounts and counts need different conversions.
        ''' </summary>
        Public AuthOnlyAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public AuthOnlyCount As String
        Public CreditsAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public CreditsCount As String
        Public DeclinesAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public DeclinesCount As String
        Public ErrorsAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public ErrorsCount As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Limit As String
        Public SalesAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public SalesCount As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public StartIndex As String
        ''' <summary>
        ''' Transactions stays Nothing when the response carries no array, so check it before
        ''' looping.
        ''' </summary>
        Public Transactions() As TransactionObject
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public TransactionsMatched As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public TransactionsReturned As String
        Public VoidsAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public VoidsCount As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("CustomerSearchResult", "urn:jallator")> _
    Public Class CustomerSearchResult
        ''' <summary>
        ''' Customers is likewise Nothing when no array was deserialized.
        ''' </summary>
        Public Customers() As CustomerObject
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public CustomersMatched As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public CustomersReturned As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Limit As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public StartIndex As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("CustomerObject", "urn:jallator")> _
    Public Class CustomerObject
        Public Amount As Double
        Public BillingAddress As Address
        Public CheckData As CheckData
        Public CreditCardData As CreditCardData
        Public CustomData As String
        Public CustomerID As String
        Public Description As String
        Public Enabled As Boolean
        ''' <summary>
        ''' Next is bracketed because it is a Visual Basic keyword. It is kept as a String, so it is
        ''' not parsed as a date here.
        ''' </summary>
        Public [Next] As String
        Public Notes As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public NumLeft As String
        Public OrderID As String
        Public ReceiptNote As String
        Public Schedule As String
        Public SendReceipt As Boolean
        Public Source As String
        Public User As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("BatchStatus", "urn:jallator")> _
    Public Class BatchStatus
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public BatchNum As String
        Public Closed As String
        Public CreditsAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public CreditsCount As String
        Public NetAmount As Double
        Public Opened As String
        Public SalesAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public SalesCount As String
        Public Scheduled As String
        Public Status As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public TransactionCount As String
        Public VoidsAmount As Double
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public VoidsCount As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("BatchUploadStatus", "urn:jallator")> _
    Public Class BatchUploadStatus
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Approved As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public BatchNum As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Declined As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Errors As String
        Public Finished As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Remaining As String
        Public Started As String
        Public Status As String
        <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> _
        Public Transactions As String
    End Class

    <System.Xml.Serialization.SoapTypeAttribute("MerchantApplicationObject", "urn:jallator")> _
    Public Class MerchantApplicationObject
        ''' <summary>
        ''' Fields that share a prefix such as fdms_, paytech_, vc_ or vital_ are independent
        ''' strings. Nothing in this class requires a group to be filled together.
        ''' </summary>
        Public AltEmail As String
        Public billing_Account As String
        Public billing_Bank As String
        Public billing_Routing As String
        Public City As String
        Public Company As String
        Public Contact As String
        Public Country As String
        Public Email As String
        Public Fax As String
        Public fdms_MerchantID As String
        Public fdms_MerchNum As String
        Public fdms_TerminalID As String
        Public Industry As String
        Public MobilePhone As String
        Public paytech_Client As String
        Public paytech_MerchID As String
        Public paytech_TermID As String
        Public Phone As String
        Public Platform As String
        Public ResellerEmail As String
        Public State As String
        Public Street As String
        Public Street2 As String
        Public Url As String
        Public vc_MEN As String
        Public vc_MID As String
        Public vc_MPA As String
        Public vc_Password As String
        Public vital_Agent As String
        Public vital_Bin As String
        Public vital_Chain As String
        Public vital_CityCode As String
        Public vital_Mcc As String
        Public vital_MerchCity As String
        Public vital_MerchName As String
        Public vital_MerchState As String
        Public vital_Sid As String
        Public vital_Tid As String
        Public Zip As String
    End Class
#End Region
End Namespace

''' <summary>
''' Holds a reduced copy of the wire BatchStatus. Only BatchNum, TransactionCount, Status and
''' SalesAmount are kept, converted to Integer and Decimal where needed.
''' </summary>
Public Class BatchStatus
    Public BatchID As String
    Public TransactionCount As Integer
    Public Total As Decimal
    Public Status As String
    ''' <summary>
    ''' StatusObj must not be Nothing, since its fields are read directly. CInt turns a count of
    ''' "42" into 42, but throws InvalidCastException for text such as "abc" and OverflowException
    ''' beyond the Integer range.
    ''' </summary>
    Public Sub SetData(ByVal StatusObj As com.jallator.www.BatchStatus)
        ' BatchID keeps the integer-typed text as it is, with no numeric conversion.
        BatchID = StatusObj.BatchNum
        ' If this conversion throws, BatchID already holds the new value while Status and Total
        ' keep their old ones, so the object is left partly updated.
        TransactionCount = CInt(StatusObj.TransactionCount)
        Status = StatusObj.Status
        ' Total is built from SalesAmount alone, and NetAmount, CreditsAmount and VoidsAmount are
        ' ignored: SalesAmount 150.25 with CreditsAmount 20 gives a Total of 150.25. CDec throws
        ' OverflowException for NaN, infinity or values outside the Decimal range.
        Total = CDec(StatusObj.SalesAmount)
    End Sub
End Class

Public Class TransactionSearchResult
    Inherits com.jallator.www.TransactionSearchResult
End Class
''' <summary>
''' Likewise only gives the wire SearchParam a top-level name, with Field, Type and Value inherited
''' unchanged.
''' </summary>
Public Class SearchParam
    Inherits com.jallator.www.SearchParam
End Class
