Imports Newtonsoft.Json

Namespace CRMData

    ''' <summary>
    '''     basic phone numbers
    ''' </summary>
    Public Class CRMPhone

        ''' <summary>
        '''     the type/status of the phone number
        ''' </summary>
        <JsonProperty("type")>
        Public Property Type As CRMType

        ''' <summary>
        '''     the country code of the number
        ''' </summary>
        <JsonProperty("country_code")>
        Public Property CountryCode As String

        ''' <summary>
        '''     the number only (no dashes or other formatting), if it were an American number it would be 3605551212
        ''' </summary>
        <JsonProperty("number")>
        Public Property Number As String

        ''' <summary>
        '''     the number in e164 format (i.e. 360-555-1212 is +13605551212)
        ''' </summary>
        <JsonProperty("number_e164")>
        Public Property NumberE164 As String

        ''' <summary>
        '''     the extension if it's not null (i.e. x111)
        ''' </summary>
        <JsonProperty("extension")>
        Public Property Extension As String

    End Class


    ''' <summary>
    '''     Zalnevel address object that guardians and centers use
    ''' </summary>
    Public Class CRMAddress

        ''' <summary>
        '''     the first address line (usually the main address)
        ''' </summary>
        <JsonProperty("address1")>
        Public Property Address1 As String

        ''' <summary>
        '''     if there is a second line of an address
        ''' </summary>
        <JsonProperty("address2")>
        Public Property Address2 As String

        ''' <summary>
        '''     if there is a third line of an address
        ''' </summary>
        <JsonProperty("address3")>
        Public Property Address3 As String

        ''' <summary>
        '''     if there is a fourth line of an address
        ''' </summary>
        <JsonProperty("address4")>
        Public Property Address4 As String

        ''' <summary>
        '''     the city name
        ''' </summary>
        <JsonProperty("locality")>
        Public Property Locality As String

        ''' <summary>
        '''     the state name (NC, SC, FL, etc)
        ''' </summary>
        <JsonProperty("region")>
        Public Property Region As String

        ''' <summary>
        '''     the post-code (i.e. the zip code here)
        ''' </summary>
        <JsonProperty("postcode")>
        Public Property PostCode As String

        ''' <summary>
        '''     the country code of the address
        ''' </summary>
        <JsonProperty("country_code")>
        Public Property CountryCode As String

        ''' <summary>
        '''     dunno if we'll use this, but I've seen it in some other projects, so I've added the field here
        ''' </summary>
        <JsonProperty("longitude")>
        Public Property Longitude As String

        ''' <summary>
        '''     dunno if we'll use this, but I've seen it in some other projects, so I've added the field here
        ''' </summary>
        <JsonProperty("latitude")>
        Public Property Latitude As String

    End Class


    ''' <summary>
    '''     the shared guardian class to handle primary/secondary guardian (and maybe more, 3rd, 4th, etc) objects
    ''' </summary>
    Public Class CRMPerson

        ''' <summary>
        '''     the internal Zalnevel Id for this person
        ''' </summary>
        <JsonProperty("id")>
        Public Property Id As Integer

        ''' <summary>
        '''     The semicolon(;) separated Name of the Person <br /> may be a guardian <br /> may be a child
        ''' </summary>
        <JsonProperty("name")>
        Public Property Name As String

        ''' <summary>
        ''' Held apart from Name, which carries the combined form. Nothing in this class keeps the
        ''' two in step, so setting one does not change the other.
        ''' </summary>
        <JsonProperty("first_name")>
        Public Property FirstName As String

        ''' <summary>
        ''' Like FirstName, this is sent under its own key and is not derived from Name, so an
        ''' update must fill it directly.
        ''' </summary>
        <JsonProperty("last_name")>
        Public Property LastName As String

        ''' <summary>
        '''     The title value from the title code <br /> may be a guardian <br /> may be a child
        ''' </summary>
        <JsonProperty("title")>
        Public Property Title As String

        ''' <summary>
        '''     the name of the gender M/F(?) (if people fill in another gender, it won't be a standard name or M/F, so you'd
        '''     need to make special plans for the people who select not disclosed or non-binary, etc)
        ''' </summary>
        <JsonProperty("gender")>
        Public Property Gender As String

        ''' <summary>
        '''     the person's dob <br /> may be a guardian <br /> may be a child
        ''' </summary>
        <JsonProperty("date_of_birth")>
        Public Property DateOfBirth As Date? = Nothing

        ''' <summary>
        ''' Kept as plain text rather than Date?, unlike DateOfBirth. The value passes through
        ''' serialization unparsed, in whatever format was assigned or received.
        ''' </summary>
        <JsonProperty("added_date")>
        Public Property AddedDate As String

    End Class

    ''' <summary>
    '''     the guardian information for a family. This class handles primary, secondary and possibly more guardians
    ''' </summary>
    Public Class CRMGuardian
        Inherits CRMPerson

        ''' <summary>
        '''     a string value of the email address for the id of the CRM.Core record
        ''' </summary>
        <JsonProperty("email")>
        Public Property Email As String

        ''' <summary>
        '''     the Zalnevel address object using the CRMAddress class
        ''' </summary>
        <JsonProperty("address")>
        Public Property Address As CRMAddress

        ''' <summary>
        '''     the Zalnevel Phone object using the CRMPhone class
        ''' </summary>
        <JsonProperty("primary_phone")>
        Public Property PrimaryPhone As CRMPhone

        ''' <summary>
        ''' Same CRMPhone shape as PrimaryPhone. With no alternate number in the JSON this stays
        ''' Nothing, and Newtonsoft by default writes it back out as null.
        ''' </summary>
        <JsonProperty("alternate_phone")>
        Public Property AlternatePhone As CRMPhone

        ''' <summary>
        ''' One text value per guardian, even when a family has several children, so it cannot hold
        ''' a different relation for each child.
        ''' </summary>
        <JsonProperty("relation_to_child")>
        Public Property RelationToChild As String

        ''' <summary>
        ''' A second address beside Email, with no format check here. Either one may be empty or
        ''' Nothing.
        ''' </summary>
        <JsonProperty("alternate_email")>
        Public Property AlternateEmail As String

        <JsonProperty("marketing_note")>
        Public Property MarketingNote As String

        ''' <summary>
        ''' Free text, not a lookup like InquiryType or SourceType, so no id travels with it.
        ''' </summary>
        <JsonProperty("referred_by")>
        Public Property ReferredBy As String

        ''' <summary>
        ''' An Integer that cannot be null: a missing "center_id" leaves 0, which cannot be told
        ''' apart from a real zero.
        ''' </summary>
        <JsonProperty("center_id")>
        Public Property CenterId As Integer

        ''' <summary>
        ''' Stored as text, so an id from the other system keeps any leading zeros or letters
        ''' unchanged.
        ''' </summary>
        <JsonProperty("external_system_id")>
        Public Property ExternalSystemId As String

    End Class


    ''' <summary>
    '''     the actual base class for the ParentLink ChildCare information. It's based off of the Export.Request return class
    '''     shown in the Inquiry module of the ParentLink system.
    ''' </summary>
    Public Class CRMPendingExport
        ''' <summary>
        '''     the internal Zalnevel Id
        ''' </summary>
        <JsonProperty("id")>
        Public Property FamilyId As Integer

        ''' <summary>
        '''     is the person active or not (NOT just inactive)
        ''' </summary>
        <JsonProperty("is_active")>
        Public Property IsActive As Boolean

        ''' <summary>
        '''     object to handle the primary guardian
        ''' </summary>
        <JsonProperty("primary_guardian")>
        Public Property Sponsor As CRMGuardian

        ''' <summary>
        ''' Sponsor is carried separately under "primary_guardian", and nothing here stops the same
        ''' guardian from also appearing in this list. If the key is absent this is Nothing, not an
        ''' empty list.
        ''' </summary>
        <JsonProperty("guardians")>
        Public Property Guardians As List(Of CRMGuardian)

        ''' <summary>
        '''     object to handle the child information
        ''' </summary>
        <JsonProperty("children")>
        Public Property Children As List(Of CRMChild)

        ''' <summary>
        '''     the indicator that we shouldn't call the contact for anything other than emergencies if this is not blank
        ''' </summary>
        <JsonProperty("do_not_call")>
        Public Property DoNotCall As Boolean

        ''' <summary>
        '''     the indicator that we shouldn't email the contact for anything other than emergencies if this is not blank
        ''' </summary>
        <JsonProperty("do_not_email")>
        Public Property DoNotEmail As Boolean

        ''' <summary>
        '''     the indicator that we shouldn't text the contact for anything other than emergencies if this is not blank
        ''' </summary>
        <JsonProperty("do_not_text")>
        Public Property DoNotText As Boolean

        ''' <summary>
        '''     general comments
        ''' </summary>
        <JsonProperty("comments")>
        Public Property Comments As String

        ''' <summary>
        '''     the lookup return object for the inquiry type
        ''' </summary>
        <JsonProperty("inquiry_type")>
        Public Property InquiryType As CRMType

        ''' <summary>
        '''     the lookup return object for the source type
        ''' </summary>
        <JsonProperty("source_type")>
        Public Property SourceType As CRMType

        ''' <summary>
        '''     the value that is used to show a special (multiple line) employer
        ''' </summary>
        <JsonProperty("special_employer")>
        Public Property SpecialEmployer As String

    End Class

    ''' <summary>
    '''     the class that handles the type (child/inquiry, etc)
    ''' </summary>
    Public Class CRMType

        ''' <summary>
        '''     the id value of the type in the field
        ''' </summary>
        <JsonProperty("id")>
        Public Property Id As Integer

        ''' <summary>
        '''     the text version of the type in the field
        ''' </summary>
        <JsonProperty("values")>
        Public Property Values As CRMValue

    End Class

    ''' <summary>
    '''     the class that handles the inquiry type for the field
    ''' </summary>
    Public Class CRMValue

        ''' <summary>
        '''     field value of the type value (not always the visible name, but the value is what's really stored in the field)
        ''' </summary>
        <JsonProperty("value")>
        Public Property Value As String = String.Empty

        ''' <summary>
        '''     field value of the name text (this is the name that is visible in the field)
        ''' </summary>
        <JsonProperty("name")>
        Public Property Name As String = String.Empty

    End Class

End Namespace
