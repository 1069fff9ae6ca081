' Defines the object graph that Json.NET fills when a barcode lookup response is deserialized into
' ChoixSite.Example. Data runs from the root Example through SearchResult to an array of Item, and
' each Item branches into descriptive ItemInfo, Offers with per-seller Listing entries, Images and
' BrowseNodeInfo. The types hold no logic. Json.NET binds each JSON key to the property of the
' same name, so renaming a property quietly drops that field rather than raising an error. Keys
' missing from the response leave references and arrays as Nothing, and numbers or booleans as
' zero or False, so readers must check each level before going deeper.
Imports Newtonsoft.Json
Imports Renci.SshNet

Partial Public Class ChoixSite
    Inherits Form

    ''' <summary>
    ''' Uses the DisplayValue, Label and Locale shape shared by most leaf types in this file, which
    ''' Json.NET fills independently for each property name that refers to it.
    ''' </summary>
    Public Class Manufacturer
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class ByLineInfo
        Public Property Brand As Brand
        ''' <summary>
        ''' Contributors is an array, and it stays Nothing rather than empty when the key is absent.
        ''' </summary>
        Public Property Contributors As Contributor()
        Public Property Manufacturer As Manufacturer
    End Class

    Public Class Binding
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class ProductGroup
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class Classifications
        Public Property Binding As Binding
        Public Property ProductGroup As ProductGroup
    End Class

    Public Class DisplayValue
        Public Property DisplayValue As String
        Public Property Type As String
    End Class

    Public Class Languages
        ''' <summary>
        ''' Each language entry pairs its value with a Type string, and the array is Nothing when
        ''' the key is absent.
        ''' </summary>
        Public Property DisplayValues As DisplayValue()
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class PublicationDate
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class ContentInfo
        Public Property Languages As Languages
        Public Property PublicationDate As PublicationDate
    End Class

    Public Class AudienceRating
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class ContentRating
        Public Property AudienceRating As AudienceRating
    End Class

    Public Class EANs
        ''' <summary>
        ''' Barcodes are held as strings, so codes keep any leading zeros exactly as received, and
        ''' one item can list several codes.
        ''' </summary>
        Public Property DisplayValues As String()
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class ExternalIds
        Public Property EANs As EANs
    End Class

    Public Class ReleaseDate
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class UnitCount
        ''' <summary>
        ''' Unlike its siblings, DisplayValue here is an Integer. A JSON value of 3 or "3" binds as
        ''' 3, a non-numeric value makes deserialization throw, and a missing key leaves 0.
        ''' </summary>
        Public Property DisplayValue As Integer
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class ProductInfo
        Public Property ReleaseDate As ReleaseDate
        Public Property UnitCount As UnitCount
    End Class

    Public Class Formats
        Public Property DisplayValues As String()
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class TechnicalInfo
        Public Property Formats As Formats
    End Class

    Public Class Title
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class ItemInfo
        Public Property ByLineInfo As ByLineInfo
        Public Property Classifications As Classifications
        Public Property ContentInfo As ContentInfo
        Public Property ContentRating As ContentRating
        Public Property ExternalIds As ExternalIds
        Public Property ProductInfo As ProductInfo
        Public Property TechnicalInfo As TechnicalInfo
        Public Property Title As Title
    End Class

    Public Class Availability
        Public Property Message As String
        ''' <summary>
        ''' A missing key leaves 0 here, which is indistinguishable from an explicit zero.
        ''' </summary>
        Public Property MinOrderQuantity As Integer
        Public Property Type As String
    End Class

    Public Class SubCondition
        Public Property Value As String
    End Class

    Public Class Condition
        Public Property SubCondition As SubCondition
        Public Property Value As String
    End Class

    Public Class DeliveryInfo
        ''' <summary>
        ''' These flags default to False when their keys are absent, so False does not distinguish
        ''' "no" from "not reported".
        ''' </summary>
        Public Property IsAmazonFulfilled As Boolean
        Public Property IsFreeShippingEligible As Boolean
        Public Property IsPrimeEligible As Boolean
    End Class

    Public Class MerchantInfo
        Public Property DefaultShippingCountry As String
        Public Property Id As String
        Public Property Name As String
    End Class

    Public Class Price
        ''' <summary>
        ''' Amount carries the numeric value for calculations, while DisplayAmount keeps the
        ''' formatted text from the response. The two are bound separately and are never reconciled
        ''' here.
        ''' </summary>
        Public Property Amount As Double
        Public Property Currency As String
        Public Property DisplayAmount As String
    End Class

    Public Class Brand
        Public Property DisplayValue As String
        Public Property Label As String
        Public Property Locale As String
    End Class

    Public Class Contributor
        Public Property Locale As String
        Public Property Name As String
        Public Property Role As String
        Public Property RoleType As String
    End Class

    Public Class Large
        ''' <summary>
        ''' The image address is kept as plain text and is not parsed or validated.
        ''' </summary>
        Public Property URL As String
    End Class

    Public Class Primary
        Public Property Large As Large
    End Class

    Public Class Images
        Public Property Primary As Primary
    End Class

    Public Class Listing
        Public Property Availability As Availability
        Public Property Condition As Condition
        Public Property DeliveryInfo As DeliveryInfo
        Public Property MerchantInfo As MerchantInfo
        Public Property Price As Price
    End Class

    Public Class Offers
        ''' <summary>
        ''' An item can carry several listings, and nothing here orders or chooses among them.
        ''' </summary>
        Public Property Listings As Listing()
    End Class

    Public Class BrowseNode
        Public Property ContextFreeName As String
    End Class

    Public Class BrowseNodeInfo
        Public Property BrowseNodes As BrowseNode()
    End Class

    Public Class Item
        Public Property BrowseNodeInfo As BrowseNodeInfo
        Public Property DetailPageURL As String
        Public Property Images As Images
        Public Property ItemInfo As ItemInfo
        Public Property Offers As Offers
    End Class

    Public Class SearchResult
        ''' <summary>
        ''' Items is Nothing when the key is absent and empty when the array is empty, so both cases
        ''' need checking before reading Items(0).
        ''' </summary>
        Public Property Items As Item()
    End Class

    ''' <summary>
    ''' The root of the barcode-lookup response.
    ''' </summary>
    Public Class Example
        ''' <summary>
        ''' SearchResult is the only property, so under Json.NET's default settings any other
        ''' top-level keys in the response are ignored rather than causing an error.
        ''' </summary>
        Public Property SearchResult As SearchResult
    End Class

End Class
