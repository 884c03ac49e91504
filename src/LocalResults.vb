' Defines how a local search reply is read. LocalResponse holds LocalData from "responseData",
' whose "results" array becomes LocalResult objects carrying a place's name, coordinates, postal
' parts, phone numbers and several URLs. Nested arrays are deserialized recursively: each
' "phoneNumbers" element becomes a PhoneNumber, and "addressLines" becomes a list of strings.
' Nothing here computes or checks values, and every member mirrors one JSON key.
Imports System.Runtime.Serialization

<DataContract()> Public Class LocalData
    Inherits Data

    Private _Results As List(Of LocalResult)

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="results")> Public Property Results() As List(Of LocalResult)
        Get
            Return _Results
        End Get
        Private Set(value As List(Of LocalResult))
            _Results = value
        End Set
    End Property
End Class

<DataContract()> Public Class LocalResponse
    Inherits Response

    ''' <summary>
    ''' Data is Nothing when "responseData" is null in the reply, so reading
    ''' LocalResponse.Data.Results needs a null check at each level.
    ''' </summary>
    Private _Data As LocalData

    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="responseData")> Public Property Data() As LocalData
        Get
            Return _Data
        End Get
        Private Set(value As LocalData)
            _Data = value
        End Set
    End Property
End Class

<DataContract()> Public Class LocalResult
    Inherits Result

    Private _Title As String
    Private _TitleNoFormatting As String
    Private _Url As String
    ''' <summary>
    ''' Latitude and Longitude are Doubles mapped from "lat" and "lng". A reply without them leaves
    ''' 0.0, which is also a valid coordinate, so the values alone cannot show whether the keys were
    ''' absent.
    ''' </summary>
    Private _Latitude As Double
    Private _Longitude As Double
    Private _StreetAddress As String
    Private _City As String
    Private _Region As String
    Private _Country As String
    ''' <summary>
    ''' These lists stay Nothing when their key is missing and are never replaced with an empty
    ''' list, so a loop over PhoneNumbers or AddressLines must test for Nothing first.
    ''' </summary>
    Private _PhoneNumbers As List(Of PhoneNumber)
    ''' <summary>
    ''' The serializer appends array elements in order, so index 0 of AddressLines is the first line
    ''' as sent.
    ''' </summary>
    Private _AddressLines As List(Of String)
    ''' <summary>
    ''' The three driving-direction URLs come from "ddUrl", "ddUrlToHere" and "ddUrlFromHere". They
    ''' are independent strings, and none is built from the others or from the coordinates.
    ''' </summary>
    Private _DrivingDirectionsUrl As String
    Private _DrivingDirectionsToHereUrl As String
    Private _DrivingDirectionsFromHereUrl As String
    Private _StaticMapUrl As String
    Private _ListingType As String
    Private _Content As String

    ''' <summary>
    ''' The serializer creates LocalResult without calling this constructor, so no collection is
    ''' pre-created here.
    ''' </summary>
    <DebuggerNonUserCode()> Public Sub New()
    End Sub

    <DataMember(Name:="title")> Public Property Title() As String
        Get
            Return _Title
        End Get
        Private Set(value As String)
            _Title = value
        End Set
    End Property

    <DataMember(Name:="titleNoFormatting")> Public Property TitleNoFormatting() As String
        Get
            Return _TitleNoFormatting
        End Get
        Private Set(value As String)
            _TitleNoFormatting = value
        End Set
    End Property

    <DataMember(Name:="url")> Public Property Url() As String
        Get
            Return _Url
        End Get
        Private Set(value As String)
            _Url = value
        End Set
    End Property

    <DataMember(Name:="lat")> Public Property Latitude() As Double
        Get
            Return _Latitude
        End Get
        Private Set(value As Double)
            _Latitude = value
        End Set
    End Property

    <DataMember(Name:="lng")> Public Property Longitude() As Double
        Get
            Return _Longitude
        End Get
        Private Set(value As Double)
            _Longitude = value
        End Set
    End Property

    <DataMember(Name:="streetAddress")> Public Property StreetAddress() As String
        Get
            Return _StreetAddress
        End Get
        Private Set(value As String)
            _StreetAddress = value
        End Set
    End Property

    ''' <summary>
    ''' City, Region and Country are separate keys from StreetAddress and AddressLines. They are not
    ''' combined here, so building a full address is left to callers.
    ''' </summary>
    <DataMember(Name:="city")> Public Property City() As String
        Get
            Return _City
        End Get
        Private Set(value As String)
            _City = value
        End Set
    End Property

    <DataMember(Name:="region")> Public Property Region() As String
        Get
            Return _Region
        End Get
        Private Set(value As String)
            _Region = value
        End Set
    End Property

    <DataMember(Name:="country")> Public Property Country() As String
        Get
            Return _Country
        End Get
        Private Set(value As String)
            _Country = value
        End Set
    End Property

    <DataMember(Name:="phoneNumbers")> Public Property PhoneNumbers() As List(Of PhoneNumber)
        Get
            Return _PhoneNumbers
        End Get
        Private Set(value As List(Of PhoneNumber))
            _PhoneNumbers = value
        End Set
    End Property

    <DataMember(Name:="addressLines")> Public Property AddressLines() As List(Of String)
        Get
            Return _AddressLines
        End Get
        Private Set(value As List(Of String))
            _AddressLines = value
        End Set
    End Property

    <DataMember(Name:="ddUrl")> Public Property DrivingDirectionsUrl() As String
        Get
            Return _DrivingDirectionsUrl
        End Get
        Private Set(value As String)
            _DrivingDirectionsUrl = value
        End Set
    End Property

    <DataMember(Name:="ddUrlToHere")> Public Property DrivingDirectionsToHereUrl() As String
        Get
            Return _DrivingDirectionsToHereUrl
        End Get
        Private Set(value As String)
            _DrivingDirectionsToHereUrl = value
        End Set
    End Property

    <DataMember(Name:="ddUrlFromHere")> Public Property DrivingDirectionsFromHereUrl() As String
        Get
            Return _DrivingDirectionsFromHereUrl
        End Get
        Private Set(value As String)
            _DrivingDirectionsFromHereUrl = value
        End Set
    End Property

    <DataMember(Name:="staticMapUrl")> Public Property StaticMapUrl() As String
        Get
            Return _StaticMapUrl
        End Get
        Private Set(value As String)
            _StaticMapUrl = value
        End Set
    End Property

    ''' <summary>
    ''' ListingType is kept as free text, and no enumeration limits its values.
    ''' </summary>
    <DataMember(Name:="listingType")> Public Property ListingType() As String
        Get
            Return _ListingType
        End Get
        Private Set(value As String)
            _ListingType = value
        End Set
    End Property

    <DataMember(Name:="content")> Public Property Content() As String
        Get
            Return _Content
        End Get
        Private Set(value As String)
            _Content = value
        End Set
    End Property
End Class
