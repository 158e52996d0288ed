''' <summary>
''' A plain record of one person and their company, holding names, location, contact slots, job
''' history, profile links and lead fields as settable auto-properties with no logic or validation.
''' </summary>
Public Class SalesQLModel
    ''' <summary>
    ''' These Date properties are not nullable, so an unset one holds the default Date value rather
    ''' than Nothing, and readers cannot tell "never set" from that value.
    ''' </summary>
    Public Property created_on As Date
    Public Property updated_from_linkedin As Date
    Public Property full_name As String
    Public Property first_name As String
    Public Property last_name As String
    Public Property headline As String
    Public Property current_position As String
    Public Property company_name As String
    Public Property person_city As String
    Public Property person_state As String
    Public Property person_country As String
    Public Property person_industry As String
    Public Property tags As String
    Public Property person_skills As String
    Public Property education_experience As String
    Public Property company_website As String
    ''' <summary>
    ''' Emails use four numbered slots, each with its own type and status string; nothing keeps a
    ''' slot and its companions consistent or requires lower slots to be filled first.
    ''' </summary>
    Public Property email1 As String
    Public Property email1_type As String
    Public Property email1_status As String
    Public Property email2 As String
    Public Property email2_type As String
    Public Property email2_status As String
    Public Property email3 As String
    Public Property email3_type As String
    Public Property email3_status As String
    Public Property email4 As String
    Public Property email4_type As String
    Public Property email4_status As String
    ''' <summary>
    ''' Phones follow the same four-slot pattern as emails, with the same lack of checks.
    ''' </summary>
    Public Property phone1 As String
    Public Property phone1_type As String
    Public Property phone1_status As String
    Public Property phone2 As String
    Public Property phone2_type As String
    Public Property phone2_status As String
    Public Property phone3 As String
    Public Property phone3_type As String
    Public Property phone3_status As String
    Public Property phone4 As String
    Public Property phone4_type As String
    Public Property phone4_status As String
    ''' <summary>
    ''' Company size is a range in two nullable integers, so a missing bound stays Nothing instead
    ''' of reading as zero; nothing enforces that the lower bound is at most the upper.
    ''' </summary>
    Public Property company_size_from As Integer?
    Public Property company_size_to As Integer?
    ''' <summary>
    ''' Extra roles are separate numbered string pairs, not a list, so holding one more role means
    ''' adding properties.
    ''' </summary>
    Public Property current_position_2 As String
    Public Property current_company_2 As String
    Public Property previous_position_2 As String
    Public Property previous_company_2 As String
    Public Property previous_position_3 As String
    Public Property previous_company_3 As String
    Public Property company_city As String
    Public Property company_state As String
    Public Property company_country As String
    ''' <summary>
    ''' Link fields are plain strings and nothing checks their form.
    ''' </summary>
    Public Property person_linkedin_url As String
    Public Property person_angellist_url As String
    Public Property person_crunchbase_url As String
    Public Property person_twitter_url As String
    Public Property person_facebook_url As String
    Public Property company_linkedin_url As String
    Public Property person_image_url As String
    Public Property company_logo_url As String
    Public Property created_by As String
    Public Property lead_status As String
End Class
